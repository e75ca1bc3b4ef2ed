''' <summary>
''' Whether Plotsy empties its temp folder of handed-over .tdt/.tcl files at start (those older
''' than 30 seconds) and at exit. Nothing in the program changes them.
''' </summary>
Module modSettings
    Friend OnLoadDeleteTemp As Boolean = True
    Friend OnExitDeleteTemp As Boolean = True
End Module
