'------------------------------------------------------------------------------
' The project's resources (My.Resources): the toolbar and menu images. The .resx is compiled
' by Mono's resgen (see App.vbproj) and embedded as "Resources.resources"; the images are
' blank placeholders (src/Resources/*.png).
'------------------------------------------------------------------------------
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function Image(name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, Culture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property AddTableHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("AddTableHS")
            End Get
        End Property

        Friend ReadOnly Property AddToFavoritesHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("AddToFavoritesHS")
            End Get
        End Property

        Friend ReadOnly Property EditTableHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("EditTableHS")
            End Get
        End Property

        Friend ReadOnly Property BuilderDialog_moveup() As Global.System.Drawing.Bitmap
            Get
                Return Image("BuilderDialog_moveup")
            End Get
        End Property

        Friend ReadOnly Property BuilderDialog_movedown() As Global.System.Drawing.Bitmap
            Get
                Return Image("BuilderDialog_movedown")
            End Get
        End Property

        Friend ReadOnly Property Edit_UndoHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("Edit_UndoHS")
            End Get
        End Property

        Friend ReadOnly Property Edit_RedoHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("Edit_RedoHS")
            End Get
        End Property

        Friend ReadOnly Property DeleteHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("DeleteHS")
            End Get
        End Property

        Friend ReadOnly Property CopyHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("CopyHS")
            End Get
        End Property

        Friend ReadOnly Property CutHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("CutHS")
            End Get
        End Property

        Friend ReadOnly Property PasteHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("PasteHS")
            End Get
        End Property

        Friend ReadOnly Property cad() As Global.System.Drawing.Bitmap
            Get
                Return Image("cad")
            End Get
        End Property

        Friend ReadOnly Property DataContainer_MoveLastHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("DataContainer_MoveLastHS")
            End Get
        End Property

        Friend ReadOnly Property CascadeWindows() As Global.System.Drawing.Bitmap
            Get
                Return Image("CascadeWindows")
            End Get
        End Property

        Friend ReadOnly Property RadialChart() As Global.System.Drawing.Bitmap
            Get
                Return Image("RadialChart")
            End Get
        End Property

        Friend ReadOnly Property 原图() As Global.System.Drawing.Bitmap
            Get
                Return Image("原图")
            End Get
        End Property

        Friend ReadOnly Property 自适应() As Global.System.Drawing.Bitmap
            Get
                Return Image("自适应")
            End Get
        End Property

        Friend ReadOnly Property ZoomInHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("ZoomInHS")
            End Get
        End Property

        Friend ReadOnly Property ZoomOutHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("ZoomOutHS")
            End Get
        End Property

        Friend ReadOnly Property BreakpointHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("BreakpointHS")
            End Get
        End Property

        Friend ReadOnly Property Pointer() As Global.System.Drawing.Bitmap
            Get
                Return Image("Pointer")
            End Get
        End Property

        Friend ReadOnly Property GoToPrevious() As Global.System.Drawing.Bitmap
            Get
                Return Image("GoToPrevious")
            End Get
        End Property

        Friend ReadOnly Property GoToNextHS() As Global.System.Drawing.Bitmap
            Get
                Return Image("GoToNextHS")
            End Get
        End Property

    End Module
End Namespace
