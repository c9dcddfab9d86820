Namespace My.Resources

    ''' <summary>
    ''' The images the ribbon and the forms show, as the resource generator would expose them. The
    ''' art is not in the tree, so each image is a blank (transparent) placeholder of its size.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private Function Blank(Width As Integer, Height As Integer) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(Width, Height)
        End Function

        'Ribbon buttons (large)
        Friend ReadOnly Property g7118 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7200 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7291 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7376 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7414 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7448 As System.Drawing.Bitmap = Blank(32, 32)
        Friend ReadOnly Property g7585 As System.Drawing.Bitmap = Blank(32, 32)

        'Grid and tool bar icons
        Friend ReadOnly Property icons8_Edit_16 As System.Drawing.Bitmap = Blank(16, 16)
        Friend ReadOnly Property icons8_Delete_32 As System.Drawing.Bitmap = Blank(32, 32)

        'Logos
        Friend ReadOnly Property Logo As System.Drawing.Bitmap = Blank(100, 100)
        Friend ReadOnly Property BelsaLinLogo100 As System.Drawing.Bitmap = Blank(100, 100)
        Friend ReadOnly Property RoboTransactLogo100 As System.Drawing.Bitmap = Blank(100, 100)

    End Module

End Namespace
