''' <summary>
''' Positions a form inside the working area of its screen and leaves maximized or minimized forms
''' alone. MoveForm splits the free space by a divisor on each axis, while MoveWorkArea takes
''' explicit bounds; both clamp the position so the form stays within the area wherever it fits.
''' </summary>
Module basMoveForm

#Region "MoveForm"

    ''' <summary>
    ''' Default divisors: 2 centres horizontally, and 2.8 places the form above centre, so 700
    ''' pixels of free height gives a top of 250.
    ''' </summary>
    Private Const STD_RATIO_X As Single = 2
    Private Const STD_RATIO_Y As Single = 2.8!

    '/*
    ' * psngRatioX/YコントロールワークエリアとCenterとの比
    ' * 2ならば、ワークエリアの横1/2の位置に表示
    ' */
    Public Sub MoveForm(ByVal Target As System.Windows.Forms.Form, Optional ByVal psngRatioX As Single = STD_RATIO_X, Optional ByVal psngRatioY As Single = STD_RATIO_Y)
        On Error Resume Next

        If Target Is Nothing Then Exit Sub
        If TypeOf Target Is System.Windows.Forms.Form Then

            ' Maximized and minimized forms are left where they are.
            If Target.WindowState = FormWindowState.Normal Then
                Dim ScreenWidth As Integer = System.Windows.Forms.Screen.GetWorkingArea(Target).Width
                Dim ScreenHeight As Integer = System.Windows.Forms.Screen.GetWorkingArea(Target).Height

                Dim l As Single
                Dim t As Single
                Dim dl As Single
                ' Free width; it is negative when the form is wider than the area and is then
                ' clamped to 0. With a width of 1920, a form of 800 and a divisor of 2, left is
                ' 560.
                dl = ScreenWidth - Target.Width
                ' A divisor of 0 falls back to the default instead of dividing by zero; a divisor
                ' under 1 overshoots and is clamped to the free width.
                If psngRatioX <> 0 Then
                    l = Int(dl / psngRatioX)
                Else
                    l = Int(dl / STD_RATIO_X)
                End If
                If l > dl Then
                    l = dl
                End If
                If l < 0 Then
                    l = 0
                End If
                Dim dt As Single
                dt = ScreenHeight - Target.Height
                If psngRatioY <> 0 Then
                    t = Int(dt / psngRatioY)
                Else
                    t = Int(dt / STD_RATIO_Y)
                End If
                If t > dt Then
                    t = dt
                End If
                If t < 0 Then
                    t = 0
                End If
                Target.SetDesktopLocation(CInt(l), CInt(t))
            End If
        End If
        On Error GoTo 0
    End Sub

    '/*
    ' * 画面をワークエリア上の任意の大きさに設定します。
    ' * @param Target フォームオブジェクト
    ' * @param l,t,w,h 設定する大きさ
    ' */
    Public Sub MoveWorkArea(ByVal Target As System.Windows.Forms.Form, ByVal l As Single, Optional ByVal t As Single = 0, Optional ByVal w As Single = 0, Optional ByVal h As Single = 0)
        On Error Resume Next

        If Target Is Nothing Then Exit Sub
        If TypeOf Target Is System.Windows.Forms.Form Then
            If Target.WindowState = FormWindowState.Normal Then
                Dim ScreenWidth As Integer = System.Windows.Forms.Screen.GetWorkingArea(Target).Width
                Dim ScreenHeight As Integer = System.Windows.Forms.Screen.GetWorkingArea(Target).Height

                ' The requested size is capped at the area, then l and t are pulled back so the
                ' right and bottom edges stay inside: area 1920, w 0, form 800 and l 1500 give l
                ' 1120.
                If w > ScreenWidth Then
                    w = ScreenWidth
                End If
                If h > ScreenHeight Then
                    h = ScreenHeight
                End If
                If l > ScreenWidth - If(w > 0, w, Target.Width) Then
                    l = ScreenWidth - If(w > 0, w, Target.Width)
                End If
                If t > ScreenHeight - If(h > 0, h, Target.Height) Then
                    t = ScreenHeight - If(h > 0, h, Target.Height)
                End If
                If l < 0 Then
                    l = 0
                End If
                If t < 0 Then
                    t = 0
                End If
                ' The t > 0 branch and the final branch do the same thing, keeping the current
                ' size.
                If h > 0 Then
                    Target.SetDesktopBounds(CInt(l), CInt(t), CInt(w), CInt(h))
                ElseIf w > 0 Then
                    Target.SetDesktopBounds(CInt(l), CInt(t), CInt(w), Target.Height)
                ElseIf t > 0 Then
                    Target.SetDesktopBounds(CInt(l), CInt(t), Target.Width, Target.Height)
                Else
                    Target.SetDesktopBounds(CInt(l), CInt(t), Target.Width, Target.Height)
                End If
            End If
        End If
        On Error GoTo 0

    End Sub
#End Region

End Module
