'------------------------------------------------------------------------------
' Resources of the program: the connection-state images and the sounds of the RM receipt screen,
' embedded from the Resources folder.
'------------------------------------------------------------------------------
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private Function Embedded(name As String) As Global.System.IO.UnmanagedMemoryStream
            Return CType(GetType(Resources).Assembly.GetManifestResourceStream("eDISV3." & name), Global.System.IO.UnmanagedMemoryStream)
        End Function

        Friend ReadOnly Property online() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(Embedded("online.png"))
            End Get
        End Property

        Friend ReadOnly Property offline() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(Embedded("offline.png"))
            End Get
        End Property

        Friend ReadOnly Property highping() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(Embedded("highping.png"))
            End Get
        End Property

        Friend ReadOnly Property wrongformat() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return Embedded("wrongformat.wav")
            End Get
        End Property

        Friend ReadOnly Property duplicate() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return Embedded("duplicate.wav")
            End Get
        End Property

        Friend ReadOnly Property save() As Global.System.IO.UnmanagedMemoryStream
            Get
                Return Embedded("save.wav")
            End Get
        End Property
    End Module
End Namespace
