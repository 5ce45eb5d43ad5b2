' Starts the application with visual styles on, running MainForm as the main window.
Imports SHDocVw
Module startup

    <STAThread()> Sub main()
        Application.EnableVisualStyles()
        Application.Run(New MainForm())

    End Sub

End Module
