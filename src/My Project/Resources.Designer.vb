Namespace My.Resources

    ''' <summary>The images of the TOOLS buttons, from My Project\Resources.resx.</summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SR_CH_Taskbar.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function Image(name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property FTPupload As Global.System.Drawing.Bitmap
            Get
                Return Image("FTPupload")
            End Get
        End Property

        Friend ReadOnly Property Backup As Global.System.Drawing.Bitmap
            Get
                Return Image("Backup")
            End Get
        End Property

        Friend ReadOnly Property Zeiterfassung As Global.System.Drawing.Bitmap
            Get
                Return Image("Zeiterfassung")
            End Get
        End Property

        Friend ReadOnly Property PROCESS As Global.System.Drawing.Bitmap
            Get
                Return Image("PROCESS")
            End Get
        End Property

        Friend ReadOnly Property CheckFix As Global.System.Drawing.Bitmap
            Get
                Return Image("CheckFix")
            End Get
        End Property

        Friend ReadOnly Property PriretroFlex As Global.System.Drawing.Bitmap
            Get
                Return Image("PriretroFlex")
            End Get
        End Property

        Friend ReadOnly Property INSPECTOR As Global.System.Drawing.Bitmap
            Get
                Return Image("INSPECTOR")
            End Get
        End Property

        Friend ReadOnly Property Reporter As Global.System.Drawing.Bitmap
            Get
                Return Image("Reporter")
            End Get
        End Property

    End Module

End Namespace
