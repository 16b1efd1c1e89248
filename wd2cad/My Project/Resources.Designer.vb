'------------------------------------------------------------------------------
' Strongly typed access to My Project/Resources.resx (the Manager's toolbar images).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("wd2cad.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ResNam As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(ResNam), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property CAD_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("CAD_DK")
            End Get
        End Property

        Friend ReadOnly Property COPY_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("COPY_DK")
            End Get
        End Property

        Friend ReadOnly Property EXCEL_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("EXCEL_DK")
            End Get
        End Property

        Friend ReadOnly Property PRINT_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("PRINT_DK")
            End Get
        End Property

        Friend ReadOnly Property SAVE_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("SAVE_DK")
            End Get
        End Property

        Friend ReadOnly Property WORD_DK() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("WORD_DK")
            End Get
        End Property

    End Module

End Namespace
