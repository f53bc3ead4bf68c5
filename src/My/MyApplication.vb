Namespace My

    ''' <summary>The start: as the menu would start a child program, the application and the menu are
    ''' created, then the program named on the command line (FRMCGPART by default, or FRMCGPART_F) is
    ''' initialised on the current company and becomes the main form. A further argument is the
    ''' call-parameter string another program would pass.</summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Dim args As New List(Of String)(CommandLineArgs)
            Dim oApp As New CLE__APP
            Dim oMenu As New CLE__MENU(oApp)
            Dim oParam As CLE__CLDP = Nothing
            If args.Count > 1 Then oParam = New CLE__CLDP With {.strParam = args(1), .strNomProg = "BSCGPART"}
            Dim frm As Form = TryCast(oMenu.CreaChild("SytaVan", If(args.Count > 0, args(0), "FRMCGPART"), oApp.Ditta, oParam, ""), Form)
            If frm Is Nothing Then Environment.Exit(1)
            MainForm = frm
        End Sub
    End Class

End Namespace
