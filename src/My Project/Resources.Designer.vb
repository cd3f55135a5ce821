Namespace My.Resources

    ''' <summary>
    ''' The images of Resources.resx, by name.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("fis.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property file_not_support() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("file_not_support")
            End Get
        End Property

        Friend ReadOnly Property wait() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("wait")
            End Get
        End Property

        Friend ReadOnly Property select_blue() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("select_blue")
            End Get
        End Property

        Friend ReadOnly Property _1377642370_edit_remove() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642370_edit_remove")
            End Get
        End Property

        Friend ReadOnly Property _1377642621_spellcheck() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642621_spellcheck")
            End Get
        End Property

        Friend ReadOnly Property _1377642593_button_ok() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642593_button_ok")
            End Get
        End Property

        Friend ReadOnly Property _1377642489_undo() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642489_undo")
            End Get
        End Property

        Friend ReadOnly Property _1377642417_reload() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642417_reload")
            End Get
        End Property

        Friend ReadOnly Property _1377642154_forward() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377642154_forward")
            End Get
        End Property

        Friend ReadOnly Property _1377641586_back_alt1() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("_1377641586_back_alt1")
            End Get
        End Property
    End Module
End Namespace
