''' <summary>Where the programs under test live: the tests run in a fresh copy of the output folder.</summary>
Public Module TestEnv

    Public ReadOnly Property ProgramDir As String
        Get
            Return Path.GetDirectoryName(GetType(TestEnv).Assembly.Location)
        End Get
    End Property

End Module
