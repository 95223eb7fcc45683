Imports System.Math
Imports System.String
Imports System.Security.Cryptography
Imports System.Text
Imports System.Convert


''' <summary>
''' Both key strings are shared by Encode and Decode and must be set before either call; each must
''' give 16 ASCII bytes to match the 128-bit key and block size.
''' </summary>
Module ProtectCODE
    Public ProtectCODE_pwdKey As String = "" 'Thay doi key nay tuy theo ung dung
    'Thay doi vector khoi tao nay tuy theo ung dung
    Public ProtectCODE_initKey As String = ""

    ''' <summary>
    ''' Encrypts UTF-8 text with Rijndael under the default CBC mode and PKCS7 padding, then returns
    ''' Base64; Decode reverses each step with the same key and IV.
    ''' </summary>
    Function ProtectCODE_Encode(ByVal S As String) As String
        Dim rm As New RijndaelManaged
        rm.KeySize = 128
        rm.BlockSize = 128
        rm.Key = Encoding.ASCII.GetBytes(ProtectCODE_pwdKey)
        rm.IV = Encoding.ASCII.GetBytes(ProtectCODE_initKey)
        Dim clearBytes() As Byte = Encoding.UTF8.GetBytes(S)
        Dim encryptedBytes() As Byte = rm.CreateEncryptor().TransformFinalBlock(clearBytes, 0, clearBytes.Length)
        Return Convert.ToBase64String(encryptedBytes)
    End Function

    Function ProtectCODE_Decode(ByVal S As String) As String
        Dim rm As New RijndaelManaged
        rm.KeySize = 128
        rm.BlockSize = 128
        rm.Key = Encoding.ASCII.GetBytes(ProtectCODE_pwdKey)
        rm.IV = Encoding.ASCII.GetBytes(ProtectCODE_initKey)
        Try
            Dim encryptedBytes() As Byte = Convert.FromBase64String(S)
            Dim resultBytes() As Byte = rm.CreateDecryptor().TransformFinalBlock(encryptedBytes, 0, encryptedBytes.Length)
            Return Encoding.UTF8.GetString(resultBytes)
        Catch
            Return ""
        End Try
    End Function

    'ADDITIONS CODE BEGIN
    Private ran As New Random

    ''' <summary>
    ''' Folds the name and developer key into eight slots, mixes them, and returns the encrypted
    ''' 19-character text "XXXX-XXXX-XXXX-XXXX".
    ''' </summary>
    Function Verify_key(ByVal kName As String, ByVal developerKey As String) As String

        Dim nameOfKey(0 To 8) As Long
        Dim codeOnKey(0 To 8) As Long
        Dim sum1 As Integer

        Dim sum2 As Long
        Dim sum As Long
        Dim onKeyA As Integer
        Dim onKeyB As Integer

        Dim S As String

        KeyGenInit()
        S = Space(19)
        onKeyA = 1

        ' Characters go into slots 1 to 8 in turn, and slot 0 is never used; for "AB", slot1 = 65
        ' Xor 18 = 83 and slot2 = 66 Xor 18 = 80, giving sum1 = 163.
        For onKeyB = 1 To kName.Length
            nameOfKey(onKeyA) = (nameOfKey(onKeyA) + Asc(Mid(kName, onKeyB, 1))) Xor 18
            sum1 = sum1 + nameOfKey(onKeyA)
            onKeyA = onKeyA + 1
            If onKeyA = 9 Then onKeyA = 1
        Next onKeyB

        ' onKeyA is not reset, so the developer key continues from the slot where the name
        ' stopped.
        For onKeyB = 1 To developerKey.Length
            codeOnKey(onKeyA) = (codeOnKey(onKeyA) + Asc(Mid(developerKey, onKeyB, 1))) Xor 25

            sum2 = sum2 + codeOnKey(onKeyA)
            onKeyA = onKeyA + 1
            If onKeyA = 9 Then onKeyA = 1
        Next onKeyB

        ' All the terms are non-negative, so sum lies in 0 to 511.
        sum = (sum1 + sum2) Mod 512

        onKeyA = 1

        Dim t As Integer = 1
        For onKeyB = 1 To 8

            codeOnKey(onKeyB) = codeOnKey(onKeyB) Xor nKeys(onKeyB)

            Dim n As Long = Abs(((nameOfKey(onKeyB) Xor codeOnKey(onKeyB)) Mod 512) - sum)

            If n < 16 Then 'len(hex(n))=1 then
                Mid(S, onKeyA, 2) = "0" & Hex(n)
            Else
                ' Mid writes at most two characters, so for n of 256 or more only the first two
                ' digits of Hex(n) land in S.
                Mid(S, onKeyA, 2) = Hex(n)
            End If

            ' A dash follows every second pair (positions 5, 10 and 15); at onKeyA 18 the last
            ' pair takes positions 18 and 19 with no dash.
            If t = 2 And onKeyA < 18 Then
                onKeyA = onKeyA + 1
                Mid(S, onKeyA + 1, 1) = "-"
            End If

            onKeyA = onKeyA + 2
            t = t + 1
            If t = 3 Then t = 1
        Next onKeyB
        Return ProtectCODE_Encode(S)
    End Function

    Private cTable(0 To 512) As Integer
    Private nKeys(0 To 8) As Integer
    Private s0(0 To 512) As Integer

    ''' <summary>
    ''' Runs on every Verify_key call and resets nKeys slots 1 to 8; slot 0 stays 0.
    ''' </summary>
    Private Sub KeyGenInit()
        Dim b1, b2 As Integer
        nKeys(1) = 46
        nKeys(2) = 89
        nKeys(3) = 142
        nKeys(4) = 63
        nKeys(5) = 231
        nKeys(6) = 32
        nKeys(7) = 129
        nKeys(8) = 51
        For b1 = 0 To 512
            s0(b1) = b1
        Next b1
        b2 = 0
        For b1 = 0 To 512
            ' b2 stays within 0 to 255, so each swap pairs b1 with an index in the lower half of
            ' s0.
            b2 = ((0 + b2 + b1) Mod 256)
            Dim temp As Integer = s0(b1)
            s0(b1) = s0(b2)
            s0(b2) = temp
        Next b1
    End Sub
    'END ADDITION CODE

End Module
