' Fills in missing prices and totals for one row of gudtSITZM and rounds them through a shared
' rounding object. Also checks and holds the read, OK and NG files before an import, removes dated
' OK files past a day limit, and rejects repeated supplier, slip and line keys. Finally, it loads
' or creates the screen definition in mXml画面定義. The price routine reads per-field flags from slots
' 21 to 32 of gudt項目Data, and the cleanup reads slot 202. The definition loader calls
' subXml_to_項目Data once the XML is in mXml画面定義. FncFile_Check leaves Fs_READ, Fs_OK and Fs_NG
' open, with their lock flags set.
Imports System.IO

Partial Public Class CsvImportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Completes the six unit prices and six totals of row intline, first the DKIN group and then
    ''' the UKIN group, by the same steps. A field whose flag is 1 keeps its value. Each field still
    ''' at 0 takes the first source that applies: a sibling unit price (through FncTAX_Comp or a
    ''' copy), then its own total divided by mdecKOSU, then the first product record. Totals still
    ''' at 0 are then rebuilt as unit price times quantity, rounded by Fnc4Out5in.
    ''' </summary>
    Private Sub subDKINUKIN_SYORI(ByVal intline As Integer)
        Dim decDKIN, decDKINS, decDKINN As Decimal
        Dim decUKIN, decUKINS, decUKINN As Decimal
        Dim intDKIN_Flag As Integer
        Dim intDKINS_Flag As Integer
        Dim intDKINN_Flag As Integer
        Dim intUKIN_Flag As Integer
        Dim intUKINS_Flag As Integer
        Dim intUKINN_Flag As Integer
        Dim intDKEI_Flag As Integer
        Dim intDKEIS_Flag As Integer
        Dim intDKEIN_Flag As Integer
        Dim intUKEI_Flag As Integer
        Dim intUKEIS_Flag As Integer
        Dim intUKEIN_Flag As Integer
        Dim obj商品 As clsSYOHN.mclsSYOHN
        Dim intCO As Integer

        ' The flags are copied into locals because the method raises them to 1 as it derives each
        ' field. Later steps then treat a derived value as known, and gudt項目Data itself is left
        ' unchanged.
        intDKIN_Flag = gudt項目Data(21).intFlag
        intDKINS_Flag = gudt項目Data(22).intFlag
        intDKINN_Flag = gudt項目Data(23).intFlag
        intUKIN_Flag = gudt項目Data(24).intFlag
        intUKINS_Flag = gudt項目Data(25).intFlag
        intUKINN_Flag = gudt項目Data(26).intFlag

        intDKEI_Flag = gudt項目Data(27).intFlag
        intDKEIS_Flag = gudt項目Data(28).intFlag
        intDKEIN_Flag = gudt項目Data(29).intFlag
        intUKEI_Flag = gudt項目Data(30).intFlag
        intUKEIS_Flag = gudt項目Data(31).intFlag
        intUKEIN_Flag = gudt項目Data(32).intFlag

        ' Product fallbacks always come from record 0 of gobjSyohn, since intCO is never advanced
        ' in this method.
        obj商品 = gobjSyohn
        intCO = 0
        '単価取得
        If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
            decDKIN = obj商品.mudtSYOHN(intCO).mdecDKIN
            decDKINS = obj商品.mudtSYOHN(intCO).mdecDKINS
            decDKINN = obj商品.mudtSYOHN(intCO).mdecDKINS
            decUKIN = obj商品.mudtSYOHN(intCO).mdecUKIN
            decUKINS = obj商品.mudtSYOHN(intCO).mdecUKINS
            decUKINN = obj商品.mudtSYOHN(intCO).mdecUKINS
        Else
            decDKIN = obj商品.mudtSYOHN(intCO).mdecDKIN
            decDKINS = obj商品.mudtSYOHN(intCO).mdecDKINS
            decDKINN = obj商品.mudtSYOHN(intCO).mdecDKIN
            decUKIN = obj商品.mudtSYOHN(intCO).mdecUKIN
            decUKINS = obj商品.mudtSYOHN(intCO).mdecUKINS
            decUKINN = obj商品.mudtSYOHN(intCO).mdecUKIN
        End If
        '単価計算
        If intDKIN_Flag = 0 Then
            ' DKIN prefers DKINN over DKINS. When mintSOUGAKU is 1, DKINN goes through FncTAX_Comp
            ' with False, the same conversion used from DKINS; otherwise DKINN is copied straight
            ' into DKIN.
            If intDKINN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                    gudtSITZM(intline).mdecDKIN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecDKINN, False, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecDKIN = gudtSITZM(intline).mdecDKINN
                End If
                intDKIN_Flag = 1
            ElseIf intDKINS_Flag = 1 Then
                gudtSITZM(intline).mdecDKIN = _
                         FncTAX_Comp(gudtSITZM(intline).mdecDKINS, _
                                               False, gudtSITZM(intline).mintBUMON, gudtSITZM(intline).mintTAXKUBN, _
                                               gudtSITZM(intline).mintSDATE)
                intDKIN_Flag = 1
            End If
        End If
        ' DKINS prefers DKINN, then DKIN, converting with FncTAX_Comp and True. The copy and
        ' convert cases are the reverse of the DKIN step: with mintSOUGAKU 0, DKINN is converted,
        ' and with 1 it is copied. Because DKIN was settled just above, a DKIN that was itself
        ' derived from DKINN or DKINS also counts as a source here.
        If intDKINS_Flag = 0 Then
            If intDKINN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                    gudtSITZM(intline).mdecDKINS = _
                             FncTAX_Comp(gudtSITZM(intline).mdecDKINN, True, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecDKINS = gudtSITZM(intline).mdecDKINN
                End If
                intDKINS_Flag = 1
            ElseIf (intDKIN_Flag = 1) Then
                gudtSITZM(intline).mdecDKINS = _
                         FncTAX_Comp(gudtSITZM(intline).mdecDKIN, True, gudtSITZM(intline).mintBUMON, _
                                              gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                intDKINS_Flag = 1
            End If
        End If
        ' DKINN is rebuilt from DKIN first, then from DKINS. With mintSOUGAKU 1 it ends up
        ' matching the DKINS side (converted from DKIN with True, or copied from DKINS); with 0 it
        ' matches the DKIN side.
        If intDKINN_Flag = 0 Then
            If intDKIN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                    gudtSITZM(intline).mdecDKINN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecDKIN, True, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecDKINN = gudtSITZM(intline).mdecDKIN
                End If
                intDKINN_Flag = 1
            ElseIf (intDKINS_Flag = 1) Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                    gudtSITZM(intline).mdecDKINN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecDKINS, False, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecDKINN = gudtSITZM(intline).mdecDKINS
                End If
                intDKINN_Flag = 1
            End If
        End If
        '金額計算
        If intDKIN_Flag = 0 Then
            ' Only fields still unknown after the sibling step fall back to their own total; for
            ' example, DKEI 1000 with mdecKOSU 4 gives DKIN 250. A zero mdecKOSU raises
            ' DivideByZeroException, as Decimal division does. This runs after the sibling step,
            ' so a price found here is not converted into its siblings, which go on to the product
            ' fallback.
            If intDKEI_Flag = 1 Then
                gudtSITZM(intline).mdecDKIN = _
                         gudtSITZM(intline).mdecDKEI / gudtSITZM(intline).mdecKOSU
                intDKIN_Flag = 1
            End If
        End If
        If intDKINS_Flag = 0 Then
            If intDKEIS_Flag = 1 Then
                gudtSITZM(intline).mdecDKINS = _
                         gudtSITZM(intline).mdecDKEIS / gudtSITZM(intline).mdecKOSU
                intDKINS_Flag = 1
            End If
        End If
        If intDKINN_Flag = 0 Then
            If intDKEIN_Flag = 1 Then
                gudtSITZM(intline).mdecDKINN = _
                         gudtSITZM(intline).mdecDKEIN / gudtSITZM(intline).mdecKOSU
                intDKINN_Flag = 1
            End If
        End If
        '商品単価判定
        If intDKIN_Flag = 0 Then
            ' Product fallback for any unit price still unknown after the total step.
            gudtSITZM(intline).mdecDKIN = decDKIN
        End If
        If intDKINS_Flag = 0 Then
            gudtSITZM(intline).mdecDKINS = decDKINS
        End If
        If intDKINN_Flag = 0 Then
            ' DKINN takes the product DKIN when mintSOUGAKU is 0 and the product DKINS otherwise,
            ' keeping the same pairing as the sibling step.
            If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                gudtSITZM(intline).mdecDKINN = decDKIN
            Else
                gudtSITZM(intline).mdecDKINN = decDKINS
            End If
        End If
        '金額計算  
        If intDKEI_Flag = 0 Then
            ' Totals given in the row are never overwritten. Missing ones are unit price times
            ' quantity, passed to Fnc4Out5in with mintDKEI_Hasu and 0 digits; for example, DKIN
            ' 12.5 times 3 sends 37.5, and Fnc4Out5in settles the whole number.
            gudtSITZM(intline).mdecDKEI = Fnc4Out5in(gudtSITZM(intline).mdecDKIN * _
                     gudtSITZM(intline).mdecKOSU, mintDKEI_Hasu, 0)
        End If
        If intDKEIS_Flag = 0 Then
            gudtSITZM(intline).mdecDKEIS = Fnc4Out5in(gudtSITZM(intline).mdecDKINS * _
                     gudtSITZM(intline).mdecKOSU, mintDKEI_Hasu, 0)
        End If
        If intDKEIN_Flag = 0 Then
            gudtSITZM(intline).mdecDKEIN = Fnc4Out5in(gudtSITZM(intline).mdecDKINN * _
                     gudtSITZM(intline).mdecKOSU, mintDKEI_Hasu, 0)
        End If
        '単価取得
        '単価計算
        If intUKIN_Flag = 0 Then
            ' The UKIN group repeats the DKIN steps field for field, using flag slots 24 to 26 and
            ' 30 to 32.
            If intUKINN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                    gudtSITZM(intline).mdecUKIN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecUKINN, False, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecUKIN = gudtSITZM(intline).mdecUKINN
                End If
                intUKIN_Flag = 1
            ElseIf intUKINS_Flag = 1 Then
                gudtSITZM(intline).mdecUKIN = _
                         FncTAX_Comp(gudtSITZM(intline).mdecUKINS, False, gudtSITZM(intline).mintBUMON, _
                                              gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                intUKIN_Flag = 1
            End If
        End If
        If intUKINS_Flag = 0 Then
            If intUKINN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                    gudtSITZM(intline).mdecUKINS = _
                             FncTAX_Comp(gudtSITZM(intline).mdecUKINN, True, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecUKINS = gudtSITZM(intline).mdecUKINN
                End If
                intUKINS_Flag = 1
            ElseIf (intUKIN_Flag = 1) Then
                gudtSITZM(intline).mdecUKINS = _
                         FncTAX_Comp(gudtSITZM(intline).mdecUKIN, True, gudtSITZM(intline).mintBUMON, _
                                              gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                intUKINS_Flag = 1
            End If
        End If
        If intUKINN_Flag = 0 Then
            If intUKIN_Flag = 1 Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 1 Then
                    gudtSITZM(intline).mdecUKINN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecUKIN, True, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecUKINN = gudtSITZM(intline).mdecUKIN
                End If
                intUKINN_Flag = 1
            ElseIf (intUKINS_Flag = 1) Then
                If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                    gudtSITZM(intline).mdecUKINN = _
                             FncTAX_Comp(gudtSITZM(intline).mdecUKINS, False, gudtSITZM(intline).mintBUMON, _
                                                  gudtSITZM(intline).mintTAXKUBN, gudtSITZM(intline).mintSDATE)
                Else
                    gudtSITZM(intline).mdecUKINN = gudtSITZM(intline).mdecUKINS
                End If
                intUKINN_Flag = 1
            End If
        End If
        '金額計算
        If intUKIN_Flag = 0 Then
            If intUKEI_Flag = 1 Then
                ' As with DKEI, a zero mdecKOSU throws here.
                gudtSITZM(intline).mdecUKIN = _
                         gudtSITZM(intline).mdecUKEI / gudtSITZM(intline).mdecKOSU
                intUKIN_Flag = 1
            End If
        End If
        If intUKINS_Flag = 0 Then
            If intUKEIS_Flag = 1 Then
                gudtSITZM(intline).mdecUKINS = _
                         gudtSITZM(intline).mdecUKEIS / gudtSITZM(intline).mdecKOSU
                intUKINS_Flag = 1
            End If
        End If
        If intUKINN_Flag = 0 Then
            If intUKEIN_Flag = 1 Then
                gudtSITZM(intline).mdecUKINN = _
                         gudtSITZM(intline).mdecUKEIN / gudtSITZM(intline).mdecKOSU
                intUKINN_Flag = 1
            End If
        End If
        '商品単価判定
        If intUKIN_Flag = 0 Then
            ' Same product fallback as the DKIN group, using the UKIN and UKINS prices of record
            ' 0.
            gudtSITZM(intline).mdecUKIN = decUKIN
        End If
        If intUKINS_Flag = 0 Then
            gudtSITZM(intline).mdecUKINS = decUKINS
        End If
        If intUKINN_Flag = 0 Then
            If gobjSiire.mudtSIIRE(0).mintSOUGAKU = 0 Then
                gudtSITZM(intline).mdecUKINN = decUKIN
            Else
                gudtSITZM(intline).mdecUKINN = decUKINS
            End If
        End If
        '金額計算  
        If intUKEI_Flag = 0 Then
            ' Sale totals are rounded with mintUKEI_Hasu instead of mintDKEI_Hasu; otherwise the
            ' rule matches the DKEI totals.
            gudtSITZM(intline).mdecUKEI = Fnc4Out5in(gudtSITZM(intline).mdecUKIN * _
                     gudtSITZM(intline).mdecKOSU, mintUKEI_Hasu, 0)
        End If
        If intUKEIS_Flag = 0 Then
            gudtSITZM(intline).mdecUKEIS = Fnc4Out5in(gudtSITZM(intline).mdecUKINS * _
                     gudtSITZM(intline).mdecKOSU, mintUKEI_Hasu, 0)
        End If
        If intUKEIN_Flag = 0 Then
            gudtSITZM(intline).mdecUKEIN = Fnc4Out5in(gudtSITZM(intline).mdecUKINN * _
                     gudtSITZM(intline).mdecKOSU, mintUKEI_Hasu, 0)
        End If
    End Sub

    '''--------------------------------------------------------------------------------------------------------------------
    Private Function Fnc4Out5in(ByVal decSouData As Decimal, ByVal intHasu As Integer, _
        ByVal intKeta As Integer) As Decimal

        ' Rounds by loading the inputs into the global gobj4Out5In, running sub4Out5In and reading
        ' mdecOutData, so the object keeps the last call's values. Setting objMCLS to Nothing
        ' clears only the local reference, not gobj4Out5In.
        Dim objMCLS As cls共通.mcls4Out5in
        Fnc4Out5in = 0
        objMCLS = gobj4Out5In
        objMCLS.mdecInData = decSouData
        objMCLS.mintInType = intHasu
        objMCLS.mintInKETA = intKeta
        objMCLS.sub4Out5In()
        Fnc4Out5in = objMCLS.mdecOutData
        objMCLS = Nothing
    End Function


    ''' <summary>
    ''' Returns False at the first file problem, showing a message box only when gblnAutoRun is
    ''' False and writing the log either way. The read file must exist and be openable for
    ''' ReadWrite. Its line count, minus one for each header flag that is set, is shown in
    ''' lblRead_Co. The OK and NG files are opened only when they already exist. The result stays
    ''' True when every check passes.
    ''' </summary>
    Private Function FncFile_Check() As Boolean
        Dim sr As StreamReader
        Dim intLineCount As Integer


        FncFile_Check = True

        If System.IO.File.Exists(gstrReadFile) Then
            Try
                ' The open and close is a probe: it raises if the file is held elsewhere, sending
                ' control to the Catch before anything is counted.
                Fs_READ = File.Open(gstrReadFile, FileMode.Open, FileAccess.ReadWrite)
                Fs_READ.Close()
                sr = New StreamReader(gstrReadFile, System.Text.Encoding.Default)

                intLineCount = 0
                ' Peek stops at end of stream, so a final line with no newline is still counted.
                ' For example, 101 lines with both header flags set shows 99, and Format adds
                ' thousands separators such as 1,234.
                While sr.Peek() <> -1
                    intLineCount = intLineCount + 1
                    sr.ReadLine()
                End While
                If gint1LineFlag > 0 Then
                    intLineCount = intLineCount - 1
                End If
                If gint2LineFlag > 0 Then
                    intLineCount = intLineCount - 1
                End If
                sr.Close()

                ' The stream is reopened and kept open so the file stays held during the run;
                ' gblnRead_File_Lock records that Fs_READ is open.
                Fs_READ = File.Open(gstrReadFile, FileMode.Open, FileAccess.ReadWrite)
                gblnRead_File_Lock = True
                lblRead_Co.Text = Format(intLineCount, "#,##0")
                lblRead_Co.Refresh()
            Catch ex As Exception
                If gblnAutoRun = False Then
                    MsgBox("読込ファイルは使用中です。")
                    gobjCommDB.psbログ出力("読込ファイルは使用中です。")
                Else
                    gobjCommDB.psbログ出力("読込ファイルは使用中です。")
                End If
                Return False
            End Try
        Else
            If gblnAutoRun = False Then
                MsgBox("処理対象はありませんでした。")
                gobjCommDB.psbログ出力("処理対象はありませんでした。")
            Else
                gobjCommDB.psbログ出力("処理対象はありませんでした。")
            End If
            Return False
        End If

        ' A missing OK or NG file is not an error; only an existing file that cannot be opened
        ' fails the check.
        If System.IO.File.Exists(gstrOKFile) Then
            Try
                Fs_OK = File.Open(gstrOKFile, FileMode.Open, FileAccess.ReadWrite)
                gblnOK_File_Lock = True
            Catch ex As Exception
                If gblnAutoRun = False Then
                    MsgBox("正常読込ファイルは使用中です。")
                    gobjCommDB.psbログ出力("正常読込ファイルは使用中です。")
                Else
                    gobjCommDB.psbログ出力("正常読込ファイルは使用中です。")
                End If
                Return False
            End Try
        End If
        If System.IO.File.Exists(gstrNGFile) Then
            Try
                Fs_NG = File.Open(gstrNGFile, FileMode.Open, FileAccess.ReadWrite)
                gblnNG_File_Lock = True
            Catch ex As Exception
                If gblnAutoRun = False Then
                    MsgBox("エラーファイルは使用中です。")
                    ' NG file problems go to psbログ出力ERR_LOG with gstrPGMID, unlike the other
                    ' messages, which use psbログ出力.
                    gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "エラーファイルは使用中です。", Nothing)
                Else
                    gobjCommDB.psbログ出力ERR_LOG(gstrPGMID, "エラーファイルは使用中です。", Nothing)
                End If
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Removes the OK files (name of slot 202 and "_yyyyMMdd.csv") of the OK folder dated more than
    ''' the number of days in slot 202's flag field before today.
    ''' </summary>
    Private Sub SubOK_FIle_Delete()
        ' The folder searched is the folder of gstrOKFile.
        Dim strDir As String = Path.GetDirectoryName(gstrOKFile)
        Dim strHead As String = gudt項目Data(202).strName & "_"
        Dim dteLimit As Date = Today.AddDays(-gudt項目Data(202).intFlag)
        Dim dteFile As Date

        ' A day count of zero or less turns the cleanup off, as does a missing folder.
        If gudt項目Data(202).intFlag <= 0 OrElse Not Directory.Exists(strDir) Then Exit Sub

        For Each strFile As String In Directory.GetFiles(strDir)
            Dim strName As String = Path.GetFileName(strFile)
            ' The name must be exactly the prefix plus 12 characters (8 digits and ".csv"), and
            ' the digits must parse as yyyyMMdd. Any other file in the folder is left alone; for
            ' example, a 5-character prefix only matches 17-character names.
            If strName.StartsWith(strHead, StringComparison.OrdinalIgnoreCase) AndAlso _
               strName.Length = strHead.Length + 12 AndAlso _
               strName.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) AndAlso _
               Date.TryParseExact(strName.Substring(strHead.Length, 8), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dteFile) Then
                ' Only strictly older files go: with a limit of 30, a file stamped 30 days ago
                ' equals dteLimit and is kept, while one stamped 31 days ago is deleted.
                If dteFile < dteLimit Then
                    File.Delete(strFile)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True and records the key the first time a supplier, slip and line triple is seen; a
    ''' repeat returns False and adds nothing. For example, (3, 500, 1) gives True and then False.
    ''' </summary>
    Private Function FncGyo_Check_Main(ByVal intSIIRE As Integer, _
                                       ByVal intDENP As Integer, _
                                       ByVal intGYO As Integer) As Boolean

        Dim drwFind As DataRow
        Dim strKey(2) As Object


        FncGyo_Check_Main = True
        strKey(0) = intSIIRE
        strKey(1) = intDENP
        strKey(2) = intGYO

        ' Rows.Find with an object array needs gdtbDenpGyo to have a three-column primary key in
        ' SIIRE, DENP, GYO order.
        drwFind = gdtbDenpGyo.Rows.Find(strKey)
        If drwFind Is Nothing Then
            'キーが見つからない時
            drwFind = gdtbDenpGyo.NewRow
            drwFind.Item("SIIRE") = intSIIRE
            drwFind.Item("DENP") = intDENP
            drwFind.Item("GYO") = intGYO
            gdtbDenpGyo.Rows.Add(drwFind)
        Else
            'キーが見つかった時
            FncGyo_Check_Main = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Loads the screen definition into mXml画面定義, then calls subXml_to_項目Data and creates the
    ''' folders for slots 201 to 203. A read or deserialize error shows message 90/90 when
    ''' FncGET_MSG finds it, then closes the form. With no file, defaults are written and used
    ''' instead.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        Dim strDir As String
        Dim i As Integer
        Dim Sr As StreamReader

        ' With gintSYS_TYPE 1 the copy in the system folder wins and the application folder is the
        ' fallback; other types look only in gstrAPL_PATH. The chosen path is also where
        ' subXML_NoFile writes when neither file exists.
        If gobjCommDB.gintSYS_TYPE = 1 Then
            mstrXml画面定義_File = gobjCommDB.mstrSYSTEM_DIR & mstr画面定義_File
            If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        Else
            mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        End If

        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Sr = New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                mXml画面定義 = serializer.Deserialize(Sr)
                Sr.Close()
                Call subXml_to_項目Data()
                strDir = ""
                ' Slots 201 to 203 carry folder paths in strDummy. With gintSYS_TYPE 1, only their
                ' last path segment is kept and placed under the INI write path chosen by
                ' gintIniCSV_WRITE_Last. CreateDirectory also creates any missing parent folders.
                For i = 201 To 203
                    If gobjCommDB.gintSYS_TYPE = 1 Then
                        If gintIniCSV_WRITE_Last = 1 Then
                            strDir = Path.Combine(gstrIniCSV_WRITE_PATHLast, _
                                                    Path.GetFileName(gudt項目Data(i).strDummy))
                        Else
                            strDir = Path.Combine(gstrIniCSV_WRITE_PATH, _
                                                    Path.GetFileName(gudt項目Data(i).strDummy))
                        End If
                    Else
                        strDir = gudt項目Data(i).strDummy
                    End If
                    If System.IO.Directory.Exists(strDir) = False Then
                        System.IO.Directory.CreateDirectory(strDir)
                    End If
                Next

            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) = True Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                Sr.Close()
                Me.Close()
                Return
            End Try
        Else
            ' This branch creates no folders for slots 201 to 203.
            Call subXML_NoFile()
            Call subXml_to_項目Data()
        End If
    End Sub

    Private Sub subXML_NoFile()
        ' Each default is one comma-separated record. The Xml名称 record labels the fields after the
        ' name as Flag, col, Check, Num, Zero, Byte and NULL, and the records below follow that
        ' layout.
        mXml画面定義.Xml名称 = "Dummy,         仕入明細ＣＳＶ取込,Flag,col,Check,Num,Zero,Byte,NULL,"
        mXml画面定義.Xmlタイトル = "Dummy,     仕入ＣＳＶ取込処理,0000,014,00000,000,0000,0000,0,"
        mXml画面定義.Xml種別 = "Dummy,                 仕入データ,0000,000,00000,000,0000,0000,0,"
        mXml画面定義.Xmlヘダー = "Dummy,                         ,0001,000,00000,000,0000,0000,0,"
        mXml画面定義.Xml処理日付 = "Dummy,               処理日付,0001,002,00001,001,0001,0008,1,"
        mXml画面定義.Xml店舗 = "Dummy,              　　　　 店舗,0001,001,00001,001,0001,0005,1,"
        mXml画面定義.Xml区分 = "Dummy,              　   仕入区分,0001,006,00000,001,0001,0001,0,"
        mXml画面定義.Xml仕入先 = "Dummy,                   仕入先,0001,000,00000,001,0001,0006,1,"
        mXml画面定義.Xml伝票日付 = "Dummy,            　 伝票日付,0001,002,00001,001,0001,0008,1,"
        mXml画面定義.Xml伝票番号 = "Dummy,               伝票番号,0001,004,00000,001,0001,0008,1,"
        mXml画面定義.Xml行番号 = "Dummy,              　　 行番号,0001,005,00000,001,0001,0003,1,"
        mXml画面定義.Xml担当者 = "Dummy,              　　 担当者,0001,014,00000,001,0001,0013,1,"
        mXml画面定義.Xmlメーカー = "Dummy,               メーカー,0000,000,00000,001,0000,0009,1,"
        mXml画面定義.Xml部門 = "Dummy,              　　　　 部門,0001,009,00001,001,0001,0004,1,"
        mXml画面定義.Xml商品 = "Dummy,              　　　　 商品,0001,007,00001,001,0000,0013,0,"
        mXml画面定義.Xml特売 = "Dummy,              　　　　 特売,0000,000,00000,001,0000,0001,0,"
        mXml画面定義.Xml発注 = "Dummy,              　　　　 発注,0000,000,00000,001,0000,0001,0,"
        mXml画面定義.Xml委託 = "Dummy,              　　　　 委託,0000,000,00000,001,0000,0001,0,"
        mXml画面定義.Xml数量 = "Dummy,              　　　　 数量,0001,010,00000,001,0001,0010,1,"
        mXml画面定義.Xml原価 = "Dummy,              　　 原価税抜,0001,012,00000,001,0000,0010,0,"
        mXml画面定義.Xml原価S = "Dummy,              　  原価税込,0000,000,00000,001,0000,0010,0,"
        mXml画面定義.Xml原価N = "Dummy,               　 原価入力,0000,000,00000,001,0000,0010,0,"
        mXml画面定義.Xml売価 = "Dummy,              　　 売価税抜,0001,011,00000,001,0000,0010,0,"
        mXml画面定義.Xml売価S = "Dummy,              　  売価税込,0000,000,00000,001,0000,0010,0,"
        mXml画面定義.Xml売価N = "Dummy,               　 売価入力,0000,000,00000,001,0000,0010,0,"
        mXml画面定義.Xml原価合計 = "Dummy,           原価合計税抜,0001,013,00001,001,0000,0009,0,"
        mXml画面定義.Xml原価合計S = "Dummy,          原価合計税込,0000,000,00001,001,0000,0009,0,"
        mXml画面定義.Xml原価合計N = "Dummy,          原価合計入力,0000,000,00001,001,0000,0009,0,"
        mXml画面定義.Xml売価合計 = "Dummy,           売価合計税抜,0000,000,00001,001,0000,0009,0,"
        mXml画面定義.Xml売価合計S = "Dummy,          売価合計税込,0000,000,00001,001,0000,0009,0,"
        mXml画面定義.Xml売価合計N = "Dummy,          売価合計入力,0000,000,00001,001,0000,0009,0,"
        mXml画面定義.Xml品番 = "Dummy,              　　　　 品番,0000,000,00000,000,0000,0015,0,"
        mXml画面定義.Xmlカラー = "Dummy,              　　 カラー,0000,000,00000,001,0001,0004,1,"
        mXml画面定義.Xmlサイズ = "Dummy,               　　サイズ,0000,000,00000,001,0001,0004,1,"
        mXml画面定義.Xml季節 = "Dummy,              　　　　 季節,0000,000,00000,001,0001,0004,1,"
        mXml画面定義.Xml帳合先 = "Dummy,              　 　帳合先,0000,000,00001,001,0001,0006,1,"
        mXml画面定義.Xmlカラー名称 = "Dummy,           カラー名称,0000,000,00000,000,0000,0010,0,"
        mXml画面定義.Xmlサイズ名称 = "Dummy,           サイズ名称,0000,000,00000,000,0000,0010,0,"
        mXml画面定義.Xml税区分 = "Dummy,          　　　　 税区分,0000,000,00000,000,0000,0010,0,"
        mXml画面定義.Xml在庫更新 = "Dummy,          　　 在庫更新,0000,000,00000,000,0000,0010,0,"
        mXml画面定義.XmlT値引 = "Dummy,                       値引,0001,016,00000,001,0000,0007,0,"
        mXml画面定義.XmlT送料 = "Dummy,               　  　  送料,0001,017,00000,001,0000,0007,0,"
        mXml画面定義.XmlT消費税 = "Dummy,                   消費税,0001,015,00000,001,0000,0007,0,"
        ' These three records put a folder in the first field and a file name in the second,
        ' unlike the records above, which start with Dummy.
        mXml画面定義.Xml読込ファイル = "c:\Mate\READ_FILE,SIIRE.CSV,0000,000,00000,000,0000,0000,0000,"
        mXml画面定義.Xml正常ファイル = "c:\Mate\READ_OK_FILE,OK_仕入File,0030,000,00000,000,0000,0000,0000,"
        mXml画面定義.Xmlエラーファイル = "c:\Mate\READ_NG_FILE,NG_仕入File,0000,000,00000,000,0000,0000,0000,"
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,ライン,処理日,店舗,仕入先,伝票番号,行,商品,エラータイプ,エラー内容 (Nu)=NULL(N)=Numeric(Z)=Zero(B)=Byte(??)=MFCheck,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""
        Dim Sw As StreamWriter

        ' Append is False, so any existing file is replaced. A later call of subXml_画面定義_Read then
        ' finds this file instead of writing the defaults again.
        Sw = New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)

        serializer.Serialize(Sw, mXml画面定義)
        Sw.Close()
    End Sub
End Class
