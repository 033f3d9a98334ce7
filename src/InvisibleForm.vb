Public Class InvisibleForm

    ''' <summary>
    ''' The timer starts when the form is built, so this runs about one second later.
    ''' </summary>
    Private Sub tmrShutdown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShutdown.Tick

        'This applicaiton is not noticing when the user presses Windows+L
        'and everything is running in the back.
        'Until I find a solution, we will use an invisible form and see if it stays hidden
        'and we will close it.

        tmrShutdown.Enabled = False

        Me.Close()

    End Sub

End Class
