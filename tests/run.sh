#!/usr/bin/env bash
# Starts the test hosts, builds everything, then runs the tests under Mono and Xvfb in a fresh copy of the output folder.
# Prints "N passed, N failed" and exits non-zero when a test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q 2>&1 | grep -E " error |Elapsed" ; [ "${PIPESTATUS[0]}" = 0 ] || { echo "0 passed, 1 failed"; exit 1; }
# The directory, mail and MySQL hosts of the Configuration tests, on loopback.
bash tests/hosts/start.sh
run=$(mktemp -d /tmp/quadalio-tests.XXXXXX)
cp -r bin/. "$run/"
# The runner hosts the manager's forms, so it takes the manager's runtime setting (see 002_QuadaLio/src/App.config).
sed -i 's|<runtime>|<runtime><legacyUnhandledExceptionPolicy enabled="1" />|' "$run/xunit.console.exe.config"
# A fresh machine: the manager keeps its machine-wide registry values (Mono keeps them in files) in the run folder.
export MONO_IOMAP=all MONO_REGISTRY_PATH="$run/registry"
# ... and its installed services (the service-control stand-in, stubs/ServiceControl) in the run folder too.
export OM_SCM_DIR="$run/scm"
# ... and its per-user registry values (window place, rows per page, screen password), which Mono keeps under $HOME.
export HOME="$run/home"
(cd "$run" && timeout 1500 xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow -verbose -xml results.xml) | tee "$run/output.txt"
passed=$(grep -o 'result="Pass"' "$run/results.xml" 2>/dev/null | wc -l)
total=$(grep -oE 'total="[0-9]+"' "$run/results.xml" 2>/dev/null | head -1 | grep -oE '[0-9]+')
failed=$(( ${total:-0} - passed ))
[ -f "$run/results.xml" ] || failed=1
# The failures again at the end, where a shortened log still shows them.
awk '/result="Fail"/{p=1} p{print} /<\/test>/{p=0}' "$run/results.xml" 2>/dev/null | head -60
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
