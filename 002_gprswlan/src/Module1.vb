''' <summary>
''' Runs the control panel applet with arguments 19,0 and then 19,1, finds the resulting dialog by
''' its localized title, walks its child windows and clicks one button; main only forwards to
''' aufruf. The button is chosen by its position among the child windows, not by its caption.
''' </summary>
Module Module1

    Sub main()
        aufruf()
    End Sub

    Sub aufruf()

        ' Each ControlPanel call starts ctlpnl.exe and returns at once, so the one-second pauses
        ' give the dialog time to appear before FindWindow searches for it.
        ControlPanel(19, 0)
        Sleep(1000)
        ControlPanel(19, 1)
        Sleep(1000)
        Dim lhwnd, mhwnd, fhwnd, xhwnd
        ' The class is always Dialog and only the title varies by device language; each later
        ' lookup runs only while lhwnd is still 0, so the first matching title wins.
        lhwnd = FindWindow("Dialog", "Einstellungen")
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Settings")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Asetukset")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Paramètres")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Impostazioni")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Ρυθμίσεις")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Indstillinger")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Configuración")
        End If
        '-------------------
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "設定") 'japan
        End If

        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "설정") 'korea
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Instellingen")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Innstillinger")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Ustawienia")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Definições")
        End If
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Configurações")
        End If
        '------------------------------------------- 2006
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Настройка")
        End If
        '------------------------------------------- 2006
        If lhwnd = 0 Then
            lhwnd = FindWindow("Dialog", "Inställningar")
        End If
        '--------------------
        mhwnd = GetWindow(lhwnd, GW_CHILD)
        ' Path from the dialog: first child, its next sibling, that sibling's first child, then
        ' its next sibling, which is the button that receives BM_CLICK.
        fhwnd = GetWindow(mhwnd, GW_HWNDNEXT)
        xhwnd = GetWindow(fhwnd, GW_CHILD)
        xhwnd = GetWindow(xhwnd, GW_HWNDNEXT) 'BM_CLICK oder BM_SETSTATE
        SendMessage(xhwnd, BM_CLICK, 0, 0)

    End Sub

End Module
