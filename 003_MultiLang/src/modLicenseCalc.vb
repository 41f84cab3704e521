''' <summary>
''' Builds and checks license keys from an owner name and a user count. BasisKey gives a weighted
''' sum of the name's character codes, plus a character checksum that sets the module-level XOR
''' mask; the count is encoded as checksum × count × 100 XOR mask. CalcKey adds the two values, and
''' CalcLicenseCount subtracts the base value and decodes the rest. BasisKey must run before
''' EncodeLicenseCount or DecodeLicenseCount, because they read the checksum and mask it sets.
''' UnformatKey turns the dashed text form into the numeric key.
''' </summary>
Module modLicenseCalc
    ' Zuf√§llige Zahlen, benutzt zur Ermittlung des Basis-Schl√ºssels
    ' Random Numbers used to determine basic key
    Public Const LIC_COUNTMAX As Integer = 255
    ''' <summary>
    ''' Used to keep only the low 32 bits of a Long, which undoes wraparound after subtraction.
    ''' </summary>
    Public Const Mask32& = &HFFFFFFFFL
    ''' <summary>
    ''' Both are written only by BasisKey and read by the encode and decode functions, so their
    ''' values always belong to the most recent owner passed to BasisKey.
    ''' </summary>
    Private mlQuersumme As Long, lXOR As Long

    Friend mLicensedOwner As String, mLicenseCount As Integer

    Friend mChancesLeft As Integer = 3
    ''' <summary>
    ''' Starts False; TimerMethod in modUDP sets it back to False when more concurrent users than
    ''' licenses are found.
    ''' </summary>
    Friend IsLicensed As Boolean = False

    ''' <summary>
    ''' Returns the sum of each character code times the weight for its 1-based position. It also
    ''' leaves the checksum and XOR mask in the module fields as a side effect.
    ''' </summary>
    Function BasisKey(ByVal sLicenseOwner As String) As Long
        Dim liNameLen As Integer
        Dim llRun As Long
        Dim llBasisKey As Long
        Dim iChar As Char

        ' One weight per character position, read as LicGenKeys(position).
        Dim LicGenKeys(99) As Integer

        ' Zufallszahlen generieren, einfach ein Kopieren der oberen Zeilen schadet nicht
        LicGenKeys(0) = 0
        LicGenKeys(1) = 0
        LicGenKeys(2) = 0
        LicGenKeys(3) = 0
        LicGenKeys(4) = 0
        LicGenKeys(5) = 0
        LicGenKeys(6) = 0
        LicGenKeys(7) = 0
        LicGenKeys(8) = 0
        LicGenKeys(9) = 0
        LicGenKeys(10) = 0
        LicGenKeys(11) = 0
        LicGenKeys(12) = 0
        LicGenKeys(13) = 0
        LicGenKeys(14) = 0
        LicGenKeys(15) = 0
        LicGenKeys(16) = 0
        LicGenKeys(17) = 0
        LicGenKeys(18) = 0
        LicGenKeys(19) = 0
        LicGenKeys(20) = 0
        LicGenKeys(21) = 0
        LicGenKeys(22) = 0
        LicGenKeys(23) = 0
        LicGenKeys(24) = 0
        LicGenKeys(25) = 0
        LicGenKeys(26) = 0
        LicGenKeys(27) = 0
        LicGenKeys(28) = 0
        LicGenKeys(29) = 0
        LicGenKeys(30) = 0
        LicGenKeys(31) = 0
        LicGenKeys(32) = 0
        LicGenKeys(33) = 0
        LicGenKeys(34) = 0
        LicGenKeys(35) = 0
        LicGenKeys(36) = 0
        LicGenKeys(37) = 0
        LicGenKeys(38) = 0
        LicGenKeys(39) = 0
        LicGenKeys(40) = 0
        LicGenKeys(41) = 0
        LicGenKeys(42) = 0
        LicGenKeys(43) = 0
        LicGenKeys(44) = 0
        LicGenKeys(45) = 0
        LicGenKeys(46) = 0
        LicGenKeys(47) = 0
        LicGenKeys(48) = 0
        LicGenKeys(49) = 0
        LicGenKeys(50) = 0
        LicGenKeys(51) = 0
        LicGenKeys(52) = 0
        LicGenKeys(53) = 0
        LicGenKeys(54) = 0
        LicGenKeys(55) = 0
        LicGenKeys(56) = 0
        LicGenKeys(57) = 0
        LicGenKeys(58) = 0
        LicGenKeys(59) = 0
        LicGenKeys(60) = 0
        LicGenKeys(61) = 0
        LicGenKeys(62) = 0
        LicGenKeys(63) = 0
        LicGenKeys(64) = 0
        LicGenKeys(65) = 0
        LicGenKeys(66) = 0
        LicGenKeys(67) = 0
        LicGenKeys(68) = 0
        LicGenKeys(69) = 0
        LicGenKeys(70) = 0
        LicGenKeys(71) = 0
        LicGenKeys(72) = 0
        LicGenKeys(73) = 0
        LicGenKeys(74) = 0
        LicGenKeys(75) = 0
        LicGenKeys(76) = 0
        LicGenKeys(77) = 0
        LicGenKeys(78) = 0
        LicGenKeys(79) = 0
        LicGenKeys(80) = 0
        LicGenKeys(81) = 0
        LicGenKeys(82) = 0
        LicGenKeys(83) = 0
        LicGenKeys(84) = 0
        LicGenKeys(85) = 0
        LicGenKeys(86) = 0
        LicGenKeys(87) = 0
        LicGenKeys(88) = 0
        LicGenKeys(89) = 0
        LicGenKeys(90) = 0
        LicGenKeys(91) = 0
        LicGenKeys(92) = 0
        LicGenKeys(93) = 0
        LicGenKeys(94) = 0
        LicGenKeys(95) = 0
        LicGenKeys(96) = 0
        LicGenKeys(97) = 0
        LicGenKeys(98) = 0
        LicGenKeys(99) = 0

        ' Berechnen des Wertes
        llBasisKey = 0
        mlQuersumme = 0
        liNameLen = sLicenseOwner.Length
        ' Names longer than the weight table are only counted up to the table length.
        If liNameLen > LicGenKeys.Length Then
            liNameLen = LicGenKeys.Length
        End If
        For llRun = 1 To liNameLen
            iChar = sLicenseOwner.Chars(llRun - 1)
            ' Convert.ToInt16 on a Char gives its UTF-16 code; it throws OverflowException for
            ' codes above 32767.
            llBasisKey = llBasisKey + LicGenKeys(llRun) * CLng(Convert.ToInt16(iChar))
            mlQuersumme = mlQuersumme + Convert.ToInt16(iChar)
        Next
        ' Bildung des XOR-Ausdruckes
        mlQuersumme = mlQuersumme And 32767
        ' Multiplication binds tighter than And, so this is checksum + ((checksum × 65536) And
        ' &H3FFFFFFF); for 131 that is 131 + 8585216 = 8585347.
        lXOR = mlQuersumme + (65536 * mlQuersumme And 1073741823)
        BasisKey = llBasisKey
    End Function

    Private Function EncodeLicenseCount(ByVal lCount As Integer) As Integer
        ' Verschl√ºsseln - Bildung des Produktes aus Quersumme, 
        ' Nutzeranzahl und der Zahl 100, danach XOR Operation
        ' encode - form of the product from Quersumme, 
        ' license count and # 100, then XOR operation
        EncodeLicenseCount = mlQuersumme * lCount * 100 Xor lXOR
    End Function

    ''' <summary>
    ''' Undoes the encoding: XOR with the same mask, then divide by the checksum and by 100, so
    ''' 8650591 gives back 5. Only whole results from 1 to LIC_COUNTMAX are accepted; anything else
    ''' returns 0. A zero checksum gives infinity or NaN rather than an exception, which fails the
    ''' test and also returns 0.
    ''' </summary>
    Private Function DecodeLicenseCount(ByVal lKey As Long) As Integer
        Dim lDecoded As Single

        ' XOR Operation und Division durch 100
        lDecoded = (lKey Xor lXOR) / mlQuersumme / 100
        ' Ermittln der Nutzerzahl
        If Int(lDecoded) = lDecoded And lDecoded <= LIC_COUNTMAX And lDecoded > 0 Then
            ' Korrekter Schl√ºssel
            Return lDecoded
        Else
            ' Falscher Schl√ºssel 
            Return 0
        End If
    End Function

    Function CalcKey(ByVal sLicenseOwner As String, ByVal lLicenseCount As Integer) As Integer
        Dim llBasisKey As Long, llCountCode As Long
        ' BasisKey has to come first because EncodeLicenseCount depends on the checksum and mask
        ' it sets.
        llBasisKey = BasisKey(sLicenseOwner)
        llCountCode = EncodeLicenseCount(lLicenseCount)
        Return llBasisKey + llCountCode
    End Function

    Function CalcLicenseCount(ByVal sLicenseOwner As String, ByVal lKey As Long) As Integer
        Dim llBasisKey, llCountCode As Long
        llBasisKey = BasisKey(sLicenseOwner)
        ' Subtraction binds tighter than And, so the difference is masked to 32 bits, which lets a
        ' key that wrapped when the base value was added decode correctly.
        llCountCode = lKey - llBasisKey And Mask32
        CalcLicenseCount = DecodeLicenseCount(llCountCode)
    End Function

    ''' <summary>
    ''' Expects exactly two dash-separated numbers and combines them as high × 65536 + low, so
    ''' "131-65375" gives 8650591. Any other part count returns 0, and CInt throws on parts that are
    ''' not numeric.
    ''' </summary>
    Function UnformatKey(ByVal Key As String) As Long
        Dim i1 As Integer, l1 As Long, i2 As Integer
        Dim sa1() As String

        sa1 = Split(Key, "-")
        If sa1.Length <> 2 Then
            Return 0
        Else
            i1 = CInt(sa1(0))
            i2 = CInt(sa1(1))
            l1 = CLng(i1) * 65536 + i2
            l1 = l1 And &HFFFFFFFF
            Return l1
        End If
    End Function

End Module
