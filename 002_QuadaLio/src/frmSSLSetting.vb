' Lists the certificates in the local machine's personal store in a combo box and lets the user
' pick one, with the thumbprint as each entry's value. On load, LoadCertificates builds and binds
' the list, then preselects from the stored setting for CertificateType, or from a custom
' certificate file when no setting exists. CertificateType and the custom-certificate properties
' must be set before the form loads, since Load reads them. Save is enabled only while the
' selected value is non-empty, and IsCancel records which button closed the form.
Imports OM.OMLSDB.DTO
Public Class frmSSLSetting
    ' Starts as Cancel: only Save clears it, so closing with the title-bar X counts as Cancel.
    Private _IsCancel As Boolean = True
    Public Property IsCancel() As Boolean
        Get
            Return _IsCancel
        End Get
        Set(ByVal value As Boolean)
            _IsCancel = value
        End Set
    End Property
    Private _IsCustomCertificate As Boolean
    Public Property IsCustomCertificate() As Boolean
        Get
            Return _IsCustomCertificate
        End Get
        Set(ByVal value As Boolean)
            _IsCustomCertificate = value


        End Set
    End Property
    Private _CustomCertificateFile As String
    Public Property CustomCertificateFile() As String
        Get
            Return _CustomCertificateFile
        End Get
        Set(ByVal value As String)
            _CustomCertificateFile = value
        End Set
    End Property
    Private _CustomCertificatePassw As String
    Public Property CustomCertificatePassw() As String
        Get
            Return _CustomCertificatePassw
        End Get
        Set(ByVal value As String)
            _CustomCertificatePassw = value


        End Set
    End Property
    Private _CertificateType As String
    Public Property CertificateType() As String
        Get
            Return _CertificateType
        End Get
        Set(ByVal value As String)
            _CertificateType = value
        End Set
    End Property
    Private Sub frmSSLSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call LoadCertificates()
        ' The placeholder's empty value disables Save, while the single-space value of the fixed
        ' fallback entry counts as non-empty and enables it.
        btnSave.Enabled = IIf(String.IsNullOrEmpty(cboCertificates.SelectedValue), False, True)
    End Sub
    Private Sub LoadCertificates()
        ' The store is opened read-only and closed in Finally, so it is released even when reading
        ' certificates or settings throws.
        Dim store As System.Security.Cryptography.X509Certificates.X509Store = New System.Security.Cryptography.X509Certificates.X509Store(System.Security.Cryptography.X509Certificates.StoreName.My, System.Security.Cryptography.X509Certificates.StoreLocation.LocalMachine)
        Try
            store.Open(System.Security.Cryptography.X509Certificates.OpenFlags.ReadOnly)
            Dim certificates As System.Security.Cryptography.X509Certificates.X509Certificate2Collection = store.Certificates
            Dim certName As String = String.Empty
            Dim certThumbprint As String = String.Empty
            Dim issuerName As String = String.Empty
            Dim cList As New List(Of SSLCertificateList)()
            ' The placeholder always sits at index 0, which the check near the end relies on to
            ' detect that nothing real is selected.
            cList.Add(New SSLCertificateList With {.Name = "--Select One--", .Value = ""})
            Dim bSetting As OM.OMLSDB.DTO.Settings
            For Each certificate As System.Security.Cryptography.X509Certificates.X509Certificate2 In certificates
                ' The values are reset for each certificate so a previous certificate's friendly
                ' or issuer name cannot carry over.
                certName = String.Empty
                certThumbprint = String.Empty
                issuerName = String.Empty
                certThumbprint = certificate.Thumbprint
                If Not String.IsNullOrEmpty(certificate.FriendlyName) Then
                    certName = certificate.FriendlyName
                End If
                If Not String.IsNullOrEmpty(certificate.Issuer) Then
                    ' The issuer is split on commas and the last part containing "CN=" wins. For
                    ' example, "CN=Root CA, O=Org" gives "Root CA".
                    Dim csIssuer() As String = certificate.Issuer.Split(",")
                    For Each Issuer As String In csIssuer
                        If Issuer.Contains("CN=") Then
                            issuerName = Issuer.Replace("CN=", "")
                        End If
                    Next
                End If
                ' With friendly name "Web" and issuer "Root CA" the entry reads "Web (Root CA)".
                ' Without a friendly name it is just "Root CA". With neither, the name stays
                ' empty.
                If Not String.IsNullOrEmpty(issuerName) Then
                    If String.IsNullOrEmpty(certName) Then
                        certName = issuerName
                    Else
                        certName = certName & " (" & issuerName & ")"
                    End If
                End If
                cList.Add(New SSLCertificateList With {.Name = certName, .Value = certThumbprint})

            Next
            ' A fixed fallback entry with value " " is added unless an entry with that trimmed
            ' name already exists. Later steps select it by that single-space value.
            If cList.Where(Function(c) c.Name.Trim() = "Output Messenger").Count() = 0 Then
                cList.Add(New SSLCertificateList With {.Name = "Output Messenger", .Value = " "})
            End If
            cboCertificates.DataSource = cList
            cboCertificates.DisplayMember = "Name"
            cboCertificates.ValueMember = "Value"
            ' "APISSLCertificate" is looked up by big type. Every other type uses the plain
            ' settings lookup, both scoped by COMPANY_ID.
            Select Case Me.CertificateType
                Case "APISSLCertificate"
                    bSetting = gLS.GetSettingsByBigType(COMPANY_ID, Me.CertificateType)
                Case Else
                    bSetting = gLS.GetSettings(COMPANY_ID, Me.CertificateType)
            End Select
            If bSetting IsNot Nothing Then
                ' A stored setting with an empty value leaves the selection as binding set it, and
                ' the check below then moves it off the placeholder.
                If Not String.IsNullOrEmpty(bSetting.Value) Then
                    cboCertificates.SelectedValue = bSetting.Value
                End If
            Else
                ' With no stored setting, the fallback entry is chosen first. A custom certificate
                ' file that exists and passes CheckCertificate then overrides it with its
                ' thumbprint.
                cboCertificates.SelectedValue = " "
                If IsCustomCertificate Then
                    Dim fileName As String = CustomCertificateFile
                    Dim password As String = CustomCertificatePassw
                    If System.IO.File.Exists(fileName) Then
                        If CertificateHelper.CheckCertificate(fileName, password) Then
                            certThumbPrint = CertificateHelper.GetCertThumbPrint(fileName, password)
                            If Not String.IsNullOrEmpty(certThumbPrint) Then
                                cboCertificates.SelectedValue = certThumbPrint
                            End If
                        End If
                    End If
                End If

            End If
            cboCertificates.Enabled = True
            ' If the placeholder (index 0) or no item (-1) ended up selected, the fallback entry
            ' is selected instead.
            If cboCertificates.SelectedIndex <= 0 AndAlso cboCertificates.Items.Count > 1 Then
                cboCertificates.SelectedValue = " "
            End If
        Catch ex As Exception
            ' Any failure is only shown to the user, and Load still runs its Save check
            ' afterwards.
            MsgBox(ex.Message)
        Finally
            store.Close()
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Clearing IsCancel before closing is what lets the form report Save rather than Cancel.
        Me.IsCancel = False
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.IsCancel = True
        Close()
    End Sub

    Private Sub cboCertificates_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCertificates.SelectedIndexChanged
        Try
            ' This is the same rule Load applies, re-evaluated on every selection change. A
            ' conversion error while reading the value also disables Save.
            If String.IsNullOrEmpty(cboCertificates.SelectedValue) Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            btnSave.Enabled = False
        End Try
    End Sub
End Class
''' <summary>
''' Binding item for the combo box, where Name is displayed and Value is selected. Value holds a
''' thumbprint, an empty string for the placeholder, or " " for the fallback entry.
''' </summary>
Public Class SSLCertificateList
    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Private _Value As String
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property
End Class
