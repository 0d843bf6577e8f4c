Namespace My.Resources
    ''' <summary>
    ''' The program's images (My.Resources.Resources). The image files are not part of these
    ''' sources: each image is a blank placeholder of the size of a menu icon.
    ''' </summary>
    Partial Friend Class Resources

        Private Shared Function Blank() As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(16, 16)
        End Function

        Friend Shared ReadOnly Property EditTableHS() As System.Drawing.Bitmap
            Get
                Return Blank()
            End Get
        End Property

        Friend Shared ReadOnly Property DataContainer_MoveLastHS() As System.Drawing.Bitmap
            Get
                Return Blank()
            End Get
        End Property
    End Class
End Namespace
