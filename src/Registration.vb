''' <summary>
''' Validates a license key against expected company, product, version and platform fields and
''' returns "no" on any mismatch, or a license-type code otherwise. ValidateLicenseKey checks fixed
''' positions in the dash-free key, then compares six characters with the DecodeHardwareID output,
''' which is computed from the hardware ID and the first two version characters. CreateHardwareID
''' produces a six-digit ID for that step.
''' </summary>
Public Module Registration


    Function CreateHardwareID(ByVal ProdName As String, ByVal ProdVersion As String)
        Dim Generator As New Random
        Dim Id As String
        ' The upper bound of Next is exclusive, so the ID runs from 100000 to 999998 and is
        ' converted to a string.
        Id = Generator.Next(100000, 999999)
        Return Id
    End Function
    Function ValidateLicenseKey(ByVal Key As String, ByVal ProductIdentifier As String, ByVal CompanyIdentifier As String, ByVal Version As String, ByVal Platform As String, ByVal HardwareID As String)
        Dim VerType As String
        Dim VerTypeL As String
        Dim VerTypeP As String
        ' The length is checked before the dashes are removed, so 27 counts the separators, and
        ' every later index is into the dash-free key.
        If Key.Length <> 27 Then Return "no"
        Key = Key.Replace("-", "")
        If Not CompanyIdentifier = Key.Substring(0, 2) Or Not ProductIdentifier = Key.Substring(2, 2) Or Not Version = Key.Substring(4, 2) Or Not Platform = Key.Substring(6, 1) Then
            Return "no"
        End If
        VerType = ""
        If Key.Substring(9, 1) = 1 Then
            VerType = VerType & "1"
            VerTypeL = Key.Substring(10, 1)

            VerTypeP = Key.Substring(11, 1)


            ' Each letter maps to 0–3 in four groups, so "N" becomes "3".
            VerTypeL = VerTypeL.Replace("A", "0")
            VerTypeL = VerTypeL.Replace("W", "1")
            VerTypeL = VerTypeL.Replace("B", "2")
            VerTypeL = VerTypeL.Replace("N", "3")
            VerTypeL = VerTypeL.Replace("T", "0")
            VerTypeL = VerTypeL.Replace("M", "1")
            VerTypeL = VerTypeL.Replace("D", "2")
            VerTypeL = VerTypeL.Replace("G", "3")
            VerTypeL = VerTypeL.Replace("C", "0")
            VerTypeL = VerTypeL.Replace("P", "1")
            VerTypeL = VerTypeL.Replace("Y", "2")
            VerTypeL = VerTypeL.Replace("L", "3")
            VerTypeL = VerTypeL.Replace("Z", "0")
            VerTypeL = VerTypeL.Replace("Q", "1")
            VerTypeL = VerTypeL.Replace("K", "2")
            VerTypeL = VerTypeL.Replace("R", "3")


            ' Integer replacements are converted to strings, and letters map to digits 0–8.
            VerTypeP = VerTypeP.Replace("B", 0)
            VerTypeP = VerTypeP.Replace("E", 1)
            VerTypeP = VerTypeP.Replace("G", 2)
            VerTypeP = VerTypeP.Replace("K", 3)
            VerTypeP = VerTypeP.Replace("O", 4)
            VerTypeP = VerTypeP.Replace("T", 5)
            VerTypeP = VerTypeP.Replace("X", 6)
            VerTypeP = VerTypeP.Replace("A", 7)
            VerTypeP = VerTypeP.Replace("Z", 8)
            VerTypeP = VerTypeP.Replace("K", 9)

            ' For example, type 1 with "B" and "O" yields "124".
            VerType = VerType & VerTypeL & VerTypeP
        ElseIf Key.Substring(9, 1) = 2 Then
            VerType = VerType & "2"
        ElseIf Key.Substring(9, 1) = 3 Then
            VerType = VerType & "3"
        ElseIf Key.Substring(9, 1) = 4 Then
            VerType = VerType & "4"
            If Not Key.Substring(10, 2) = "20" Then Return "no"
        End If
        ' Characters 12–17 must equal the decoded hardware ID.
        If Not DecodeHardwareID(HardwareID, Version) = Key.Substring(12, 6) Then Return "no"
        Return VerType


    End Function

    Function DecodeHardwareID(ByVal HardwareID As String, ByVal VersionNUmber As String)
        Dim Code As String
        Dim i As Integer
        Dim l As Integer
        ' The ID is divided twice by the version prefix, so 500000 with "10" gives "5000".
        Code = Val(HardwareID) / Val(VersionNUmber.Substring(0, 2))
        Code = Val(Code) / Val(VersionNUmber.Substring(0, 2))
        l = Code.Length
        i = 0
        ' Only the first decimal point is removed, which joins the integer and fraction digits.
        Do Until l = i
            If Code.Substring(i, 1) = "." Then
                Code = Code.Remove(i, 1)
                Exit Do
            End If
            i += 1
        Loop
        ' The value is raised in steps of 13257 until it exceeds 123456, then lowered in steps of
        ' 34175 until it is below 820173.
        Do Until Code > 123456
            Code += 13257
        Loop
        Do Until Code < 820173
            Code -= 34175
        Loop
        Return Code
    End Function
End Module
