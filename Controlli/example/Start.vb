' The start: one window with a tab for each of Controlli's test controls.
Module Start
    Sub Main()
        ' This is called before any control is created so that the controls pick up visual styles.
        Application.EnableVisualStyles()
        Dim form As New Form With {.Text = "Controlli", .Width = 1100, .Height = 800}
        Dim tabs As New TabControl With {.Dock = DockStyle.Fill}
        For Each control As UserControl In {New Controlli.TestControlSeriale, New Controlli.TestControlModem,
                                            New Controlli.TestControlCTR, New Controlli.TestControlFTP,
                                            New Controlli.TestControlPOP3}
            ' The tab title drops "TestControl" from the type name, so TestControlModem becomes
            ' "Modem".
            Dim page As New TabPage(control.GetType().Name.Replace("TestControl", ""))
            control.Dock = DockStyle.Fill
            page.Controls.Add(control)
            tabs.TabPages.Add(page)
        Next
        form.Controls.Add(tabs)
        ' Run shows the form and blocks until it is closed.
        Application.Run(form)
    End Sub
End Module
