' Disables every CheckBox and ComboBox on a form, descending through Panel, TabControl and TabPage
' containers: ctrlOpAparellCec walks the form's top-level controls, ctrlOpCtrl acts on each one,
' and ctrlOpCtrlPare recurses into a container's children.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms

Module modCtrlCec

    Public Sub ctrlOpCtrlPare(ByVal ctrl As Control)
        Dim i As Integer
        With ctrl.Controls
            For i = 0 To .Count - 1
                ctrlOpCtrl(.Item(i))
            Next
        End With
    End Sub

    Public Sub ctrlOpCtrl(ByVal ctrl As Control)
        Dim ctrlStr As String

        ctrlStr = ctrl.GetType.ToString

        ' Matching uses the exact runtime type name, so controls of classes derived from these
        ' types are neither disabled nor searched.
        Select Case ctrlStr
            Case "System.Windows.Forms.CheckBox", _
                 "System.Windows.Forms.ComboBox"

                ctrl.Enabled = False

            Case "System.Windows.Forms.Panel"

                ctrlOpCtrlPare(ctrl)

            Case "System.Windows.Forms.TabControl"

                ctrlOpCtrlPare(ctrl)

            Case "System.Windows.Forms.TabPage"

                ctrlOpCtrlPare(ctrl)

        End Select
    End Sub

    Public Sub ctrlOpAparellCec(ByVal form As Form)
        Dim i As Integer
        With form.Controls
            For i = 0 To .Count - 1
                ctrlOpCtrl(.Item(i))
            Next
        End With
    End Sub

End Module
