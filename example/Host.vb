' The host's part, and no more: an MDI window that creates the plug-in's Form1 as its child.
Module Host
    Sub Main()
        Dim parent As New Form With {.IsMdiContainer = True, .Text = "Host", .Width = 1200, .Height = 750}
        Dim plugin As New Plugin_Börsenabrechnung.Form1 With {.MdiParent = parent}
        AddHandler parent.Shown, Sub() plugin.Show()
        Application.Run(parent)
    End Sub
End Module
