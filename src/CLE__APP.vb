
''' <summary>The running application: its folders, the current company and operator, the amount
''' formats, the messages it shows and the open database connection.</summary>
Public Class CLE__APP

    Public Class CLE__USER
        Public Nome As String = ""
    End Class

    Public Ditta As String = ""
    Public Dir As String = ""
    Public ChildImageDir As String = ""
    Public ServerDir As String = ""
    Public NetDir As String = ""
    Public ErrorLogFile As String = ""
    Public InfoError As String = ""
    Public FormatImporti As String = "#,##0.00"
    Public FormatImpVal As String = "#,##0.00"
    Public ValutaCorrente As String = "EUR"
    Public User As New CLE__USER
    Public Conn As NpgsqlConnection

    ''' <summary>Reads the settings (My.Settings, overridable in SytaVan.exe.config) and opens the database.</summary>
    Public Sub New()
        Dir = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
        ChildImageDir = IO.Path.Combine(Dir, "Images")
        ServerDir = Dir
        NetDir = Dir
        ErrorLogFile = IO.Path.Combine(Dir, "Errori.log")
        Ditta = My.Settings.Ditta
        User.Nome = If(My.Settings.Operatore <> "", My.Settings.Operatore, Environment.UserName)
        Conn = New NpgsqlConnection(My.Settings.ConnectionString)
        Conn.Open()
    End Sub

    ''' <summary>The folder where the report engine records the print jobs.</summary>
    Public ReadOnly Property PrintDir As String
        Get
            Return IO.Path.Combine(Dir, "Stampe")
        End Get
    End Property

    Private Function NewCommand(ByVal strSql As String, ByVal args() As Object) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(strSql, Conn)
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("p" & i.ToString, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>The rows of a query whose values are the parameters @p0, @p1, ... in order.</summary>
    Public Function OpenQuery(ByVal strSql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dtt As New DataTable
        Using cmd As NpgsqlCommand = NewCommand(strSql, args), da As New NpgsqlDataAdapter(cmd)
            da.Fill(dtt)
        End Using
        Return dtt
    End Function

    ''' <summary>Runs a command with the parameters @p0, @p1, ...; the rows it touched.</summary>
    Public Function Execute(ByVal strSql As String, ByVal ParamArray args() As Object) As Integer
        Using cmd As NpgsqlCommand = NewCommand(strSql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The first value of a query, Nothing when it has no rows.</summary>
    Public Function ExecuteScalar(ByVal strSql As String, ByVal ParamArray args() As Object) As Object
        Using cmd As NpgsqlCommand = NewCommand(strSql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The text to show: the |marks| around its variable parts are taken out.</summary>
    Public Function Tr(ByVal oForm As Object, ByVal lId As Long, ByVal strText As String) As String
        Return strText.Replace("|", "")
    End Function

    Public Overridable Function MsgBoxErr(ByVal strText As String) As DialogResult
        Return MessageBox.Show(strText, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Function

    Public Overridable Function MsgBoxInfo(ByVal strText As String) As DialogResult
        Return MessageBox.Show(strText, "Informazione", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Function

    Public Overridable Function MsgBoxInfoYesNo_DefYes(ByVal strText As String) As DialogResult
        Return MessageBox.Show(strText, "Domanda", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
    End Function

    Public Overridable Function MsgBoxInfoYesNo_DefNo(ByVal strText As String) As DialogResult
        Return MessageBox.Show(strText, "Domanda", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
    End Function
End Class
