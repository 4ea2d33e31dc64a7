''' <summary>
''' FH holds the current mode of an FG owner and moves it between A and C. On a switch it calls the
''' owner's leave method first, then its enter method.
''' </summary>
Public Class FH

#Region "Properties"

    Public Enum EH
        A
        C
    End Enum

    Private CurrentMode As EH

    Public Function C() As EH
        C = CurrentMode
    End Function

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Calls owner.GF and then asks for mode A; CurrentMode already starts at A, so the same-mode
    ''' branch runs.
    ''' </summary>
    Public Sub New(ByRef owner As FG)
        owner.GF()
        D(owner)
    End Sub

#End Region

    Public Sub D(ByRef owner As FG)
        E(owner, EH.A, "", Nothing)
    End Sub

    ''' <summary>
    ''' Nothing happens unless CanSwitch allows the target. In the same mode, A refreshes through
    ''' IF, and C reuses the item through MF when QE().N() equals key, or else leaves through NF and
    ''' re-enters through LF.
    ''' </summary>
    Public Sub E(ByRef owner As FG, ByVal mode As EH, ByVal key As String, ByVal item As DC)

        If Not CanSwitch(owner, mode, key) Then Exit Sub

        If mode = CurrentMode Then
            Select Case CurrentMode
                Case EH.A
                    owner.[IF]()
                Case EH.C
                    If owner.QE().N() = key Then
                        owner.MF(item)
                    Else
                        owner.NF()
                        owner.LF(key, item)
                    End If
                Case Else

            End Select

            Exit Sub
        End If

        ' A different mode leaves the old one first, through JF or NF, then stores the new mode
        ' and enters it through HF or LF.
        Select Case CurrentMode

            Case EH.A
                owner.JF()
                Exit Select


            Case EH.C
                owner.NF()
                Exit Select

        End Select

        CurrentMode = mode

        Select Case CurrentMode

            Case EH.A
                owner.HF()
                Exit Select

            Case EH.C
                owner.LF(key, item)
                Exit Select

        End Select

    End Sub


    ''' <summary>
    ''' Mode A asks owner.KF and mode C asks owner.OF with the key; any other value falls through
    ''' and returns False.
    ''' </summary>
    Private Function CanSwitch(ByRef owner As FG, ByVal mode As EH, ByVal key As String) As Boolean
        Select Case mode
            Case EH.A
                Return owner.KF()
            Case EH.C
                Return owner.OF(key)
        End Select
    End Function

End Class
