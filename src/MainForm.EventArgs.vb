' Nested event-argument classes for the main form: one carries four status strings, current and
' maximum progress values, and a GUI-enabled flag; the other carries no data.
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Windows.Forms

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Events"
    'Event for other threads to update the main window GUI
    Public Class UpdateStatusEventArgs
        Inherits EventArgs
        Public boxText1, boxText2, boxText3, boxText4 As String
        Public progressCur As Integer
        Public progressMax As Integer
        Public GUIEnabled As Boolean
    End Class

    Public Class AsyncEnableButtonEventArgs
        Inherits EventArgs
    End Class

#End Region

End Class
