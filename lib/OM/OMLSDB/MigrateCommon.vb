Imports System.Data.Common

Namespace OM.OMLSDB

    ''' <summary>Copies the server's tables from one database to another.</summary>
    Public Class MigrateCommon

        ''' <summary>
        ''' Copies every row of each LSDb table from the source to the destination database.
        ''' Providers are the database type letters: "D" (or "C") SQLite, "M" MySQL, "S" SQL
        ''' Server. db names the source database (already part of sourceConn). clearDest empties
        ''' each destination table first.
        ''' </summary>
        Public Shared Sub MigrateData(ByVal provider As String, ByVal destProvider As String, ByVal db As String, ByVal sourceConn As String, ByVal destConn As String, ByVal clearDest As Boolean)
            Using src = LSDb.OpenConnection(ToProvider(provider), sourceConn), dest = LSDb.OpenConnection(ToProvider(destProvider), destConn), tr = dest.BeginTransaction()
                For Each table As String In LSDb.TableNames
                    If clearDest Then Run(dest, tr, "DELETE FROM " & table, New Object() {})
                    Using cmd = LSDb.Command(src, "SELECT * FROM " & table, New Object() {}), rd = cmd.ExecuteReader()
                        Dim names As String() = Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd.GetName(i)).ToArray()
                        Dim sql As String = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", table, String.Join(", ", names),
                                                          String.Join(", ", names.Select(Function(n, i) "@p" & i).ToArray()))
                        While rd.Read()
                            Dim values(rd.FieldCount - 1) As Object
                            rd.GetValues(values)
                            Run(dest, tr, sql, values.Select(Function(v) If(IsDBNull(v), Nothing, v)).ToArray())
                        End While
                    End Using
                Next
                tr.Commit()
            End Using
        End Sub

        Private Shared Sub Run(ByVal cn As DbConnection, ByVal tr As DbTransaction, ByVal sql As String, ByVal args As Object())
            Using cmd = LSDb.Command(cn, sql, args)
                cmd.Transaction = tr
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Shared Function ToProvider(ByVal letter As String) As Provider.ProviderEnum
            Select Case letter
                Case "M" : Return OMLSDB.Provider.ProviderEnum.MySQL
                Case "S" : Return OMLSDB.Provider.ProviderEnum.SQLServer
                Case Else : Return OMLSDB.Provider.ProviderEnum.SQLite
            End Select
        End Function

    End Class

End Namespace
