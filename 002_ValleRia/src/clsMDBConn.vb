''' <summary>
''' Reads and updates the single settings row, ID 1, of tblClientSettings in the Access database
''' file stored beside the executable. All of this goes through the shared connection
''' MyOleDbConnection1, whose connection string is set by the constructor, so New must run before
''' any other method. Each method opens that connection, runs one query and closes it again, so
''' calls must not overlap. Failures are reported to the caller as False, or as "-1" entries in the
''' returned array. Logintempadmin and getClientData also show the exception message in a message
''' box.
''' </summary>
Public Class ClsMDBConn
    Public Function Logintempadmin(ByVal str_Pswd As String) As Boolean
        Dim strQuery As String
        Dim int_rows As Integer
        Dim dt As New DataTable
        Dim ds As DataSet

        Try

            MyOleDbConnection1.Open()

            strQuery = "Select Pswd from tblClientSettings where ID = 1"
            MydataAdapter = New OleDb.OleDbDataAdapter(strQuery, MyOleDbConnection1)
            ds = New DataSet
            ds.Dispose()
            int_rows = MydataAdapter.Fill(ds)
            MydataAdapter.Dispose()
            dt = ds.Tables(0)

            If int_rows > 0 Then

                ' The stored password is compared without regard to letter case. If the row is
                ' missing, the result falls through to False.
                If UCase(dt.Rows(0).Item(0)) = UCase(str_Pswd) Then
                    Logintempadmin = True
                    MydataAdapter.Dispose()
                    MyOleDbConnection1.Close()
                    Exit Function
                End If

            End If

            Logintempadmin = False
            MydataAdapter.Dispose()
            MyOleDbConnection1.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Logintempadmin = False
            MydataAdapter.Dispose()
            MyOleDbConnection1.Close()
        End Try

    End Function

    Public Function getClientData() As Array
        Dim strQuery As String
        Dim int_rows As Integer
        Dim dt As New DataTable
        Dim ds As DataSet
        ' The array has eight slots, 0 to 7, and slot 7 is never filled.
        Dim ar(7) As String

        Try

            MyOleDbConnection1.Open()

            strQuery = "Select Pswd,ServerName,PortNo,X,Y,CloseApps,LHSChoicebuttontext from tblClientSettings where ID = 1"
            MydataAdapter = New OleDb.OleDbDataAdapter(strQuery, MyOleDbConnection1)
            ds = New DataSet
            ds.Dispose()
            int_rows = MydataAdapter.Fill(ds)
            MydataAdapter.Dispose()
            ' The connection can be closed before the rows are read, because Fill copies them into
            ' the disconnected DataSet.
            MyOleDbConnection1.Close()
            dt = ds.Tables(0)

            If int_rows > 0 Then

                ' Format with an empty pattern turns the stored value into its plain string form.
                ar(0) = Format(dt.Rows(0).Item(0), "")
                ar(1) = dt.Rows(0).Item(1)
                ar(2) = dt.Rows(0).Item(2)
                ar(3) = dt.Rows(0).Item(3)
                ar(4) = dt.Rows(0).Item(4)
                ar(6) = dt.Rows(0).Item(6)

                ' The CloseApps value is turned into "1" when its text reads "True" in any letter
                ' case, and "0" otherwise.
                If UCase(dt.Rows(0).Item(5)) = UCase("True") Then
                    ar(5) = "1"
                Else
                    ar(5) = "0"
                End If

                getClientData = ar
                MydataAdapter.Dispose()
                Exit Function

            End If

            ' When no row is found, slots 0 to 4 and slot 6 are set to "-1", while slot 5 is left
            ' as Nothing. Callers can test slot 0 to tell this case apart.
            ar(0) = "-1"
            ar(1) = "-1"
            ar(2) = "-1"
            ar(3) = "-1"
            ar(4) = "-1"
            ar(6) = "-1"
            getClientData = ar
            MydataAdapter.Dispose()
            Exit Function

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ar(0) = "-1"
            ar(1) = "-1"
            ar(2) = "-1"
            ar(3) = "-1"
            ar(4) = "-1"
            ar(6) = "-1"
            getClientData = ar
            MydataAdapter.Dispose()
            MyOleDbConnection1.Close()
        End Try

    End Function

    Public Function updateClientData(ByVal Str_PSWD As String, ByVal str_ServerName As String, ByVal int_PortNo As String, ByVal int_X As Integer, ByVal int_Y As Integer, ByVal int_CloseApps As Integer, ByVal str_Loginboxchoicetext As String) As Boolean
        Dim Conn As New OleDb.OleDbConnection
        Dim OleDbCommand1 As New OleDb.OleDbCommand
        Dim strQuery As String

        Try

            ' X, Y and CloseApps are Integers, so they are written straight into the SQL text. The
            ' string fields use positional ? markers instead.
            strQuery = "Update tblClientSettings set PSWD = ?, ServerName = ?, PortNo = ?, X = " & int_X & ", Y = " & int_Y & ", CloseApps = " & int_CloseApps & ", LHSChoicebuttontext = ? where ID = 1"
            MyOleDbConnection1.Open()

            OleDbCommand1.CommandText = strQuery
            ' OleDb binds ? markers by position, not by name. These four values must therefore be
            ' added in the same order as PSWD, ServerName, PortNo and LHSChoicebuttontext appear
            ' in the query. A Nothing value is stored as an empty string.
            OleDbCommand1.Parameters.AddWithValue("?", If(Str_PSWD, ""))
            OleDbCommand1.Parameters.AddWithValue("?", If(str_ServerName, ""))
            OleDbCommand1.Parameters.AddWithValue("?", If(int_PortNo, ""))
            OleDbCommand1.Parameters.AddWithValue("?", If(str_Loginboxchoicetext, ""))
            OleDbCommand1.Connection = MyOleDbConnection1
            OleDbCommand1.ExecuteNonQuery()

            MyOleDbConnection1.Close()
            MyOleDbConnection1.Dispose()

            ' True only means that no exception occurred. The number of rows affected is not
            ' checked, so a missing row with ID 1 still returns True.
            updateClientData = True

        Catch ex As Exception
            MyOleDbConnection1.Close()
            updateClientData = False
        End Try
    End Function

    Public Function updateServerName(ByVal str_ServerName As String) As Boolean
        Dim OleDbCommand1 As New OleDb.OleDbCommand
        Dim strQuery As String

        Try

            strQuery = "Update tblClientSettings set ServerName = ? where ID = 1"
            MyOleDbConnection1.Open()

            OleDbCommand1.CommandText = strQuery
            OleDbCommand1.Parameters.AddWithValue("?", If(str_ServerName, ""))
            OleDbCommand1.Connection = MyOleDbConnection1
            OleDbCommand1.ExecuteNonQuery()

            MyOleDbConnection1.Close()

            ' As with the other updates, success means that no exception occurred, whether or not
            ' a row was changed.
            updateServerName = True

        Catch ex As Exception
            MyOleDbConnection1.Close()
            updateServerName = False
        End Try
    End Function

    Public Function ChangeClientOverridePSWD(ByVal Str_PSWD As String) As Boolean
        Dim OleDbCommand1 As New OleDb.OleDbCommand
        Dim strQuery As String

        Try
            ' Stores the password that Logintempadmin later compares against.
            strQuery = "Update tblClientSettings set PSWD = ? where ID = 1"
            MyOleDbConnection1.Open()

            OleDbCommand1.CommandText = strQuery
            OleDbCommand1.Parameters.AddWithValue("?", If(Str_PSWD, ""))
            OleDbCommand1.Connection = MyOleDbConnection1
            OleDbCommand1.ExecuteNonQuery()

            MyOleDbConnection1.Close()

            ChangeClientOverridePSWD = True

        Catch ex As Exception
            MyOleDbConnection1.Close()
            ChangeClientOverridePSWD = False

        End Try

    End Function

    Public Sub New()

        ' The database path is built from Application.StartupPath, so database1.mdb must sit in
        ' the executable's folder. Mode=Share Deny None lets other processes open the same file at
        ' the same time.
        MyOleDbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Password=""""; User ID=Admin;Data Source=" & Application.StartupPath & "\database1.mdb;Mode=Share Deny None;Extended Properties="""";Jet OLEDB:System database="""";Jet OLEDB:Registry Path="""";Jet OLEDB:Database Password=""YOUR_DB_PASSWORD"";Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password="""";Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False"

    End Sub

End Class
