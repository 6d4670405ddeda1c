''' <summary>
''' Runs a formFacturacionElectronica built with False as the main window, on the single-threaded
''' apartment thread that Windows Forms needs.
''' </summary>
Module Program
    <STAThread>
    Sub Main()
        Application.Run(New formFacturacionElectronica(False))
    End Sub
End Module
