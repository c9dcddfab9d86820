''' <summary>
''' Form that, on load, restyles its tab control as flat, fixed-size buttons one pixel high, which
''' all but hides the tab strip.
''' </summary>
Public Class ServicesWizard

    Private Sub ServicesWizard_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            tabcontrol.Appearance = TabAppearance.FlatButtons
            tabcontrol.ItemSize = New Size(0, 1)
            tabcontrol.SizeMode = TabSizeMode.Fixed

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
