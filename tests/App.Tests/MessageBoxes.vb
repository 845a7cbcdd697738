Imports System.Windows.Forms

' Runs a step and closes each message box it shows, keeping their captions.
Friend Module MessageBoxes
    ''' <summary>
    ''' A WinForms Timer ticks on the UI thread every 50 ms while the step pumps messages, for
    ''' example while a modal box is open. On each tick it closes every MessageBoxForm and records
    ''' its caption.
    ''' </summary>
    Friend Function Closed(ByVal [Step] As Action) As List(Of String)
        Dim Captions As New List(Of String)
        Dim Timer As New Timer With {.Interval = 50}
        AddHandler Timer.Tick, Sub()
                                   ' ToList takes a copy first, because closing a form changes
                                   ' Application.OpenForms while it is being walked.
                                   For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(Open) Open.GetType().Name = "MessageBoxForm").ToList()
                                       Captions.Add(Box.Text)
                                       Box.Close()
                                   Next
                               End Sub
        Timer.Start()
        Try
            [Step]()
        Finally
            ' Runs in Finally, so the timer stops even when the step throws.
            Timer.Dispose()
        End Try
        Return Captions
    End Function
End Module
