Imports System

Module ModUtil

    ''' <summary>
    ''' Cuts by display columns. A character whose Asc is negative counts as two columns and any
    ''' other as one, with 1-based StartPoint. For example, narrow, wide, wide end at columns 1, 3
    ''' and 5, so StartPoint 3 with StrLength 2 keeps only the first wide one.
    ''' </summary>
    Function Mid_C(ByVal Str As String, ByVal StartPoint As Integer, ByVal StrLength As Integer) As String
        '-----------------------------------------------------------------------------
        'Mid() for Korean (ksc5601)
        '-----------------------------------------------------------------------------
        Mid_C = ""
        Dim newSp As Integer = 1
        Dim charIndex As Integer


        For charIndex = 1 To Str.Length
            If (Asc(Mid(Str, charIndex, 1)) < 0) Then
                newSp = newSp + 2
            Else
                newSp = newSp + 1
            End If

            ' Keeps a character when its last column is in StartPoint..StartPoint+StrLength-1.
            ' StrLength <= 0 yields "", and a null Str throws at Str.Length.
            If (StartPoint < newSp And newSp <= (StartPoint + StrLength)) Then
                Mid_C = Mid_C & Mid(Str, charIndex, 1)
            End If
        Next

        Return Mid_C
    End Function

    ''' <summary>
    ''' Uses the same column rule as Mid_C, with width tested through AscW: any character beyond
    ''' ASCII, two bytes in ksc5601, counts as two columns.
    ''' </summary>
    Function MidW_C(ByVal Str As String, ByVal StartPoint As Integer, ByVal StrLength As Integer) As String
        '-----------------------------------------------------------------------------
        'Mid() for Korean (ksc5601)
        '-----------------------------------------------------------------------------
        MidW_C = ""
        Dim newSp As Integer = 1
        Dim charIndex As Integer


        For charIndex = 1 To Str.Length
            If (AscW(Mid(Str, charIndex, 1)) > 127) Then
                newSp = newSp + 2
            Else
                newSp = newSp + 1
            End If

            If (StartPoint < newSp And newSp <= (StartPoint + StrLength)) Then
                MidW_C = MidW_C & Mid(Str, charIndex, 1)
            End If
        Next

        Return MidW_C
    End Function

End Module
