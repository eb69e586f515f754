Module Resize

    '-----------------------------------------------------------------------
    ' Subject: Portable Pod Browser Form Resizing
    ' Description: This module resizes all Pod Browser controls when form is resized
    '
    '-----------------------------------------------------------------------
    Private ReadOnly Property MenuH() As Integer
        Get
            Return Form1.menuStrip1.Height
        End Get
    End Property

    ''' <summary>
    ''' setToolbar must be exactly "yes" to show the toolbar; any other value, including "Yes",
    ''' hides it.
    ''' </summary>
    Public Sub toggleToolbar(ByVal setToolbar As String, Optional ByVal referer As String = "")

        Dim listTop As Integer
        With Form1

            If setToolbar = "yes" Then
                .toolbarFrame.Top = MenuH + 4
                .toolbarFrame.Visible = True
                displayToolbar = "yes"
                .menuToolbar.Checked = True
                'Top coords for list boxes:
                listTop = MenuH + 40
            Else ' no toolbar
                .toolbarFrame.Visible = False
                displayToolbar = "no"
                .menuToolbar.Checked = False
                'Top coords for list boxes:
                listTop = MenuH + 6
            End If
            ' Labels share one top and lists start 9 pixels below them. With a 24-pixel menu and
            ' the toolbar shown, labels sit at 64.
            .Label1.Top = listTop
            .Label2.Top = .Label1.Top
            .Label3.Top = .Label1.Top
            .Label4.Top = .Label1.Top
            .List1.Top = .Label1.Top + .Label1.Height + 9
            .List2.Top = .List1.Top
            .List3.Top = .List1.Top
        End With

        ' With referer "load" the preference is applied without being saved back.
        If referer <> "load" Then SaveSetting(App.Title, "Prefs", "ToolbarDisplay", displayToolbar)

        ' Tops have changed, and list heights are computed from List1.Top, so the layout must be
        ' redone.
        resizeMainWindow()

    End Sub

    Public Sub DontToggleSortModeJustSetTheSortMenuCheckMarks()

        With Form1
            ' Only a lower-case "yes" sets the check mark.
            If sortMode = "yes" Then
                .menuSort.Checked = True
            Else
                .menuSort.Checked = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Mode 1 shows only the combined List3; every other value becomes mode 2, with List1 and List2
    ''' side by side.
    ''' </summary>
    Public Sub toggleViewmode(ByVal setViewmode As Integer, Optional ByVal referer As String = "")
        ' default viewmode on startup is combined

        With Form1
            If setViewmode = 1 Then
                ViewMode = 1
                .menuViewmode.Checked = False
                .List1.Visible = False
                .List2.Visible = False
                .List3.Visible = True
                .Label2.Visible = False
                .Label4.Visible = False
            Else
                ViewMode = 2
                .menuViewmode.Checked = True
                .List1.Visible = True
                .List2.Visible = True
                .List3.Visible = False
                .Label2.Visible = True
                .Label4.Visible = True
            End If
        End With

        ' The lists are rebuilt because new pods go to List3 or List2 depending on ViewMode.
        If referer <> "load" Then
            SaveSetting(App.Title, "Prefs", "ViewMode", CStr(ViewMode))
            Podini.readPodini("", "")
            AvailablePods.getPods()
        End If

        resizeMainWindow()

    End Sub

    ''' <summary>
    ''' Layout errors are swallowed, which can leave controls partly placed.
    ''' </summary>
    Public Sub resizeMainWindow()
        ' resize the program's controls based on form size
        Try
            ' Skipped when minimized, when the client size is zero.
            If Form1.WindowState <> FormWindowState.Minimized Then
                Dim NewWidth As Integer
                Dim NewHeight As Integer
                Dim commButtonWidth As Integer
                Dim commButtonHeight As Integer
                Dim HorizMargin As Integer

                With Form1
                    NewWidth = .ClientSize.Width
                    NewHeight = .ClientSize.Height - MenuH

                    commButtonWidth = 100
                    commButtonHeight = 33
                    HorizMargin = 9


                    '///HORIZONTAL RESIZING/////
                    If .Width >= 333 Then
                        .List1.Left = HorizMargin
                        .List3.Left = HorizMargin
                        ' At 600 client width, List2 starts at 309 and each half list is 282 wide.
                        .List2.Left = CInt((NewWidth / 2) + HorizMargin)
                        .Label1.Left = .List1.Left
                        .Label3.Left = .Label1.Width + (HorizMargin * 2)
                        .Label2.Left = .List2.Left
                        .Label4.Left = .List2.Left + .Label2.Width + HorizMargin
                        .List1.Width = CInt((NewWidth / 2) - (HorizMargin * 2))
                        .List2.Width = .List1.Width
                        .List3.Width = NewWidth - (HorizMargin * 2)

                        ' Buttons centre on the quarter, half and three-quarter points, the outer
                        ' two moved 9 pixels outward; at 600 wide the lefts are 91, 250 and 409.
                        .commFile(0).Left = CInt((NewWidth * 0.25) - (commButtonWidth / 2) - HorizMargin)
                        .commFile(1).Left = CInt((NewWidth / 2) - (commButtonWidth / 2))
                        .commFile(2).Left = CInt((NewWidth * 0.75) - (commButtonWidth / 2) + HorizMargin)
                    End If

                    '///VERTICAL RESIZING/////
                    If .Height >= 333 Then

                        ' CInt rounds halves to even: a client height of 400 gives 362.5, so the
                        ' top is 362.
                        .commFile(0).Top = CInt(.ClientSize.Height - commButtonHeight - (HorizMargin / 2))
                        .commFile(1).Top = .commFile(0).Top
                        .commFile(2).Top = .commFile(0).Top
                        ' Depends on List1.Top, so the tops must be set before this runs.
                        .List1.Height = CInt(.commFile(0).Top - .List1.Top - (HorizMargin / 2))
                        .List2.Height = .List1.Height
                        .List3.Height = .List1.Height

                    End If

                End With
            End If
        Catch
        End Try

    End Sub

End Module
