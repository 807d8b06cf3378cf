Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Divides the horizontal DPI by 96, so 96 DPI gives 1 and 144 DPI gives 1.5, and returns the
    ''' ratio as a Decimal.
    ''' </summary>
    Private Function GetDPI() As Decimal
        Using g = Me.CreateGraphics()
            Return New Decimal(g.DpiX / 96.0F)
        End Using
    End Function


    Private Sub SaveFormSizeAndPosition()
        On Error Resume Next

        ' Skips saving until the form has finished loading, so sizes set during startup do not
        ' overwrite the stored values.
        If bolFormLoaded = False Then Exit Sub

        My.Settings.FormLeft = Me.Left
        My.Settings.FormTop = Me.Top

        If butSettings.Text = "˅ Settings" Then
            My.Settings.FormWidth = Me.Width
            My.Settings.FormHeight = Me.Height
        Else
            My.Settings.FormWidth = Me.Width
            My.Settings.FormHeight = Me.Height - intSettingsHeight
        End If

        ResizeTableColumns()

    End Sub


    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'Resize borderless form
        Dim borderSize As Integer = 16

        ' &H84 is the Win32 WM_NCHITTEST message; LParam packs the cursor's screen coordinates,
        ' which are converted to client coordinates before testing a 16-pixel band.
        If m.Msg = &H84 Then
            Dim pos As Point
            pos = New Point(m.LParam.ToInt32)
            pos = Me.PointToClient(pos)

            ' Corners are tested before the plain edges so that the diagonal hit-test codes take
            ' priority where two bands overlap.
            If pos.X >= Me.ClientSize.Width - borderSize AndAlso pos.Y >= Me.ClientSize.Height - borderSize Then
                ' Returning a border hit-test code lets Windows resize this borderless form, and
                ' each match saves the bounds and skips the base handler.
                m.Result = CType(17, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.X <= borderSize AndAlso pos.Y >= Me.ClientSize.Height - borderSize Then
                m.Result = CType(16, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.X >= Me.ClientSize.Width - borderSize AndAlso pos.Y <= borderSize Then
                m.Result = CType(14, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.X <= borderSize AndAlso pos.Y <= borderSize Then
                m.Result = CType(13, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.Y <= borderSize Then
                m.Result = CType(12, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.Y >= Me.ClientSize.Height - borderSize Then
                m.Result = CType(15, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.X <= borderSize Then
                m.Result = CType(10, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

            If pos.X >= Me.ClientSize.Width - borderSize Then
                m.Result = CType(11, IntPtr)
                SaveFormSizeAndPosition()

                Exit Sub
            End If

        End If

        ' Messages that hit no border band fall through to the default handling.
        MyBase.WndProc(m)
    End Sub


    Private Sub LoadFormSizePos()
        Me.Left = My.Settings.FormLeft
        Me.Top = My.Settings.FormTop

        Me.Height = My.Settings.FormHeight
        Me.Width = My.Settings.FormWidth

        ' Runs after the stored bounds are applied, so an off-screen position saved from a
        ' disconnected monitor is corrected.
        CheckAndFixFormOffScreen()
    End Sub


    Private Function isFormOnScreen() As Boolean
        Dim formRectangle As Rectangle = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)

        Dim isOnScreen As Boolean = False
        ' The form counts as visible if its rectangle overlaps or touches the bounds of at least
        ' one screen, because every comparison is strict.
        For Each scr As Screen In Screen.AllScreens
            Dim screenRect As Rectangle = scr.Bounds

            Dim bOk As Boolean = True

            If (formRectangle.Left + formRectangle.Width) < screenRect.Left Then
                bOk = False
            End If

            If formRectangle.Left > (screenRect.Left + screenRect.Width) Then
                bOk = False
            End If

            If (formRectangle.Top > (screenRect.Top + screenRect.Height)) Then
                bOk = False
            End If

            If (formRectangle.Top + formRectangle.Height) < screenRect.Top Then
                bOk = False
            End If

            If bOk = True Then
                isOnScreen = True
            End If
        Next

        Return isOnScreen
    End Function


    Private Sub CheckAndFixFormOffScreen()
        ' Only the position is reset, to the origin, and it is also written back to the settings;
        ' the size stays unchanged.
        If isFormOnScreen() = False Then
            Me.Left = 0
            Me.Top = 0
            My.Settings.FormLeft = 0
            My.Settings.FormTop = 0
        End If
    End Sub

End Class
