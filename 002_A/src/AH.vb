Imports System.Web

''' <summary>
''' AH tracks a shared working mode and a licence end date, and answers usage checks according to
''' that mode.
''' </summary>
Public Class AH

    Public Enum ZG
        A
        C
        D
        E
    End Enum

    ''' <summary>
    ''' Starts at ZG.A; in this class only J changes it, and always to ZG.E.
    ''' </summary>
    Shared CurrentMode As AH.ZG = AH.ZG.A

    Private Shared ValidUntil As DateTime = Nothing

    Private Shared ModuleCode As String = EM.C(14799)
    Private Shared FormatCode As String = EM.C(55129)

    Public Shared Function I() As DateTime
        I = ValidUntil
    End Function

    ''' <summary>
    ''' Switches to ZG.E whatever EG.I answers. It stores the end date only when the user is
    ''' registered and the EG.D record is valid.
    ''' </summary>
    Public Shared Function J() As Boolean

        Dim registered As Boolean = False

        registered = EG.I()
        CurrentMode = ZG.E

        Dim license As CH = EG.D()
        ' "And" does not short-circuit, so EG.D is called and TD is read even when registered is
        ' False.
        If (registered And (license.TD = YH.Valid)) Then
            ValidUntil = license.HH
        End If

        J = registered

    End Function

    Public Shared Function M() As Boolean
        Dim result As Boolean

        result = True
        ' Every branch leaves result True, so M returns True in all modes.
        Select Case CurrentMode

            Case ZG.C
                Exit Select

            Case ZG.D
                Exit Select

            Case ZG.E
                Exit Select

        End Select

        Return result


    End Function

    ''' <summary>
    ''' True when the Hours part of the time since YG.BB is below 12; in ZG.E a valid EG.D record is
    ''' also needed. Example: started 3 hours ago in ZG.E with an invalid record gives False.
    ''' </summary>
    Public Shared Function N() As Boolean

        Dim result As Boolean = False

        Dim currentTime As DateTime = DateTime.Now
        Dim elapsed As TimeSpan = currentTime.Subtract(YG.BB())

        result = (elapsed.Hours < 12)

        Select Case CurrentMode

            Case ZG.D
            Case ZG.C

            Case ZG.E
                If result Then
                    Dim license As CH = EG.D()
                    result = (license.TD = YH.Valid)
                End If


        End Select

        Return result

    End Function

    ''' <summary>
    ''' Mode D gives the stored user key and mode E the URL-encoded licence key; A and C keep the
    ''' default text.
    ''' </summary>
    Public Shared Function O() As String
        Dim key As String = EM.C(55124)

        Select Case (CurrentMode)

            Case ZG.D

                key = YG.CB
                Exit Select


            Case ZG.C
                Exit Select


            Case ZG.E

                Dim license As CH = EG.D()
                key = license.OE()
                key = HttpUtility.UrlEncode(key)
                Exit Select

        End Select

        Return key
    End Function

End Class
