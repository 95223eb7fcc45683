' Reads an INI-style text file into ordered groups of name/value pairs, lets callers find them by
' name, and writes them back to the same path. Carica must run before any lookup, since the
' constructor only stores the path. Comment lines and lines that are neither headers nor pairs are
' dropped, so Salva never writes them back.
Imports System.IO

Public Class MeUI_Chiave
    Public Property Nome As String
    Public Property Valore As String

    Public Sub New(nomeChiave As String, valoreChiave As String)
        Nome = nomeChiave
        Valore = valoreChiave
    End Sub
End Class

Public Class MeUI_Gruppo
    Inherits List(Of MeUI_Chiave)

    Public Property Nome As String

    Public Sub New(nome As String)
        Me.Nome = nome
    End Sub

    ''' <summary>
    ''' Returns the first key with an equal name, or Nothing, so a later duplicate is never found
    ''' here.
    ''' </summary>
    Public Function GetChiaveByNome(nomeChiave As String) As MeUI_Chiave
        For Each c As MeUI_Chiave In Me
            If c.Nome = nomeChiave Then Return c
        Next
        Return Nothing
    End Function
End Class

Public Class MeUI_FileInF
    Inherits List(Of MeUI_Gruppo)

    Private m_nomeFileCompleto As String

    Public Sub New(nomeFileCompleto As String)
        m_nomeFileCompleto = nomeFileCompleto
    End Sub

    Public Sub Carica()
        Me.Clear()

        ' Any exception ends loading silently, keeping the groups read so far.
        Try
            Using objReader As System.IO.TextReader = File.OpenText(m_nomeFileCompleto)
                Dim strLetto As String = ""
                Dim nomeChiave As String = ""
                Dim valoreChiave As String = ""
                Dim stringVetor() As String
                Dim gruppoCorrente As MeUI_Gruppo = Nothing

                Do Until strLetto Is Nothing
                    strLetto = objReader.ReadLine()

                    ' At end of file ReadLine gives Nothing, which VB's = treats as equal to "",
                    ' so this branch skips Substring and the loop test then ends the loop.
                    If strLetto = "" Then
                        Continue Do
                    ElseIf strLetto.Substring(0, 1) = ";" Then
                        Continue Do
                    ElseIf strLetto.Substring(0, 1) = "[" AndAlso strLetto.Substring(strLetto.Length - 1) = "]" Then
                        gruppoCorrente = New MeUI_Gruppo(strLetto.Trim())
                        Me.Add(gruppoCorrente)
                    ElseIf strLetto.Contains("=") Then
                        ' Only the first "=" separates name and value; the value may hold more.
                        stringVetor = strLetto.Split(New Char() {"="c}, 2)
                        nomeChiave = stringVetor(0).Trim()
                        valoreChiave = stringVetor(1).Trim()
                        ' Keys before any group header go into a group with no name, written back first.
                        If gruppoCorrente Is Nothing Then
                            gruppoCorrente = New MeUI_Gruppo("")
                            Me.Add(gruppoCorrente)
                        End If
                        gruppoCorrente.Add(New MeUI_Chiave(nomeChiave, valoreChiave))
                    End If
                Loop
                objReader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Salva()
        ' With no groups nothing is written, so an existing file is not emptied.
        If Me.Count = 0 Then Exit Sub

        Using objWriter As TextWriter = File.CreateText(m_nomeFileCompleto)
            For Each gruppo As MeUI_Gruppo In Me
                ' The unnamed group writes an empty line here, and a blank line follows each
                ' group.
                objWriter.WriteLine(gruppo.Nome)
                For Each chiave As MeUI_Chiave In gruppo
                    objWriter.WriteLine(chiave.Nome & "=" & chiave.Valore)
                Next
                objWriter.WriteLine("")
            Next
            objWriter.Flush()
            objWriter.Close()
        End Using
    End Sub

    Public Function GetGruppoByNome(nomeGruppo As String) As MeUI_Gruppo
        For Each g As MeUI_Gruppo In Me
            If g.Nome = nomeGruppo Then Return g
        Next
        Return Nothing
    End Function
End Class
