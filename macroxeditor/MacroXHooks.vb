' Windows' system-wide keyboard and mouse hooks do not exist here. These two classes see input
' through the program's own message loop instead: an IMessageFilter gets the key and mouse messages
' that reach the program's windows, in Application.Run and in DoEvents loops.
Namespace MacroX

    ''' <summary>Joins the program's message filters on Install and leaves them on Uninstall.</summary>
    Public MustInherit Class MessageHook
        Implements IMessageFilter
        Private Installed As Boolean = False

        Public Sub Install()
            If Not Installed Then Application.AddMessageFilter(Me)
            Installed = True
        End Sub

        Public Sub Uninstall()
            If Installed Then Application.RemoveMessageFilter(Me)
            Installed = False
        End Sub

        Public MustOverride Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
    End Class

    Public Class KeyboardHook
        Inherits MessageHook

        ''' <summary>Windows' virtual-key values.</summary>
        Public Enum VKeys
            SHIFT = &H10
            CONTROL = &H11
            MENU = &H12
            ESCAPE = &H1B
            F12 = &H7B
            LSHIFT = &HA0
            RSHIFT = &HA1
            LCONTROL = &HA2
            RCONTROL = &HA3
            LMENU = &HA4
            RMENU = &HA5
        End Enum

        Public Event KeyDown(ByVal vk As VKeys)
        Public Event KeyUp(ByVal vk As VKeys)

        ''' <summary>WM_KEYDOWN/WM_SYSKEYDOWN and WM_KEYUP/WM_SYSKEYUP; the message goes on.</summary>
        Public Overrides Function PreFilterMessage(ByRef m As Message) As Boolean
            Select Case m.Msg
                Case &H100, &H104
                    RaiseEvent KeyDown(CType(m.WParam.ToInt32, VKeys))
                Case &H101, &H105
                    RaiseEvent KeyUp(CType(m.WParam.ToInt32, VKeys))
            End Select
            Return False
        End Function
    End Class

    Public Class MouseHook
        Inherits MessageHook

        Public Event MouseMove()
        Public Event LeftButtonDown()
        Public Event RightButtonDown()
        Public Event MiddleButtonDown()

        ''' <summary>WM_MOUSEMOVE and the button-down messages; the message goes on.</summary>
        Public Overrides Function PreFilterMessage(ByRef m As Message) As Boolean
            Select Case m.Msg
                Case &H200
                    RaiseEvent MouseMove()
                Case &H201
                    RaiseEvent LeftButtonDown()
                Case &H204
                    RaiseEvent RightButtonDown()
                Case &H207
                    RaiseEvent MiddleButtonDown()
            End Select
            Return False
        End Function
    End Class

End Namespace
