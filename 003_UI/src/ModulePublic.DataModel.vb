' Builds an HTML description of the data model from the configuration file souborprgcfg, shows it
' in the FrmViewHtml browser and adds one ListViewData item for each table it shows. The routine
' first copies the menu check states and global flags into locals. It then enables, disables or
' shows the menu items that fit the section letters in vmTYP. Next it reads the configuration once
' to build lookup arrays for assembly usage, code-list definitions, table column lists, chart and
' statistic definitions. It then reads the file again for each letter of vmTYP and writes one
' section: T for table detail, S for the table overview grid, C for code lists, and D for rows
' from a table's data file, with paging and a text filter. Any runtime error jumps to a handler
' that restores the cursor, closes all files opened with FileOpen and reports a critical message.
Imports DLLTOOLS
Imports DLLTOOLS.FrmMsgBox

Partial Module ModulePublic


    ''' <summary>
    ''' Takes no parameters and works only from module globals (vmTYP, vmTABLE, vmFILTRSESTAVENI,
    ''' vmVSECHNYTABULKY, uimode, souborprgcfg, adresarvar, odd) and from the current FrmViewHtml
    ''' menu state, so callers must set these before the call. Each call rebuilds the whole HTML
    ''' document from scratch.
    ''' </summary>
    Public Sub vypisDatovehoModelu()

        ' Every failure jumps to ERRORHANDLE, including a malformed configuration line, an index
        ' past the end of a split list, or a missing file. The handler closes every open file
        ' number, so neither pass leaves file 1 or 2 open.
        On Error GoTo ERRORHANDLE

        ' The wait cursor is reset both on the normal path and in the error handler, so it never
        ' stays stuck after a failure.
        FrmViewHtml.Cursor = Cursors.WaitCursor

        ' When vmLISTOVANIDATY is True (paging through data), the list is kept and the add step
        ' further down is skipped. The table list built by an earlier call therefore stays as it
        ' was while the browser content changes.
        If vmLISTOVANIDATY = False Then FrmViewHtml.ListViewData.Items.Clear()

        'ZJIST HODNOTY MENU PRO PAMATOVANI STAVU
        Dim vmsloupcu As Object = vmPOCETSLOUPCU    'pocet sloupcu v prehledu tabulek
        ' Holds the single section letter being written in the main loop over vmpomocna.
        Dim vmfilteredtabtype
        ' vmpomocna is a string of section letters, and each letter produces one section. The menu
        ' setup below treats "D" as data mode only when it is the whole value.
        Dim vmpomocna As Object = vmTYP             'nastav pomocnou promennou
        ' These locals snapshot globals and menu check marks once, so the rest of the routine sees
        ' one consistent set of options even while it changes the menus below.
        Dim vmfs, vmVT, vmPC, vmSM, vmFILTR, vmFILTRT, vmFILTRN, vmFILTRH, vmFILTRS, vmFILTRC, vmFILTRI, vmFILTRR, vmSS, vmSX, vmFILTRLC, vmFILTRP, vmFILTRTCS
        ' Id of the table selected for data view. In D mode an empty value means the overview grid
        ' is shown instead of one table's data.
        Dim vmtabulka As Object = vmTABLE

        ' Menu check states are read at the moment of the call, so a menu click handler must set
        ' the check before calling this routine for the new option to take effect.
        vmfs = vmFILTRSESTAVENI                     'priznak aktivniho filtru tabulek
        vmVT = vmVSECHNYTABULKY                     'priznak zobrazeni celkoveho prehledu
        vmPC = FrmViewHtml.WBMenuG.Checked          'priznak pro zobrazeni referencnich geografickych dat
        vmSM = vmSKRYTPOZADI                        'priznak skryte pozadi
        vmFILTR = vmTEXTIO                          'priznak zobrazeni typu vstup/vystup
        vmFILTRT = FrmViewHtml.WBMenuDFiltr.Text    'text filtru
        vmFILTRN = vmJENSLOUPCESESTAVENI            'priznak omezeni zobrazovani atributu v aktualnim sestaveni
        vmFILTRH = FrmViewHtml.WBMenuTF.Checked     'zobrazit nazev datoveho souboru
        vmFILTRS = FrmViewHtml.WBMenuTP.Checked     'zobrazit poznamky pro sestaveni
        vmFILTRC = FrmViewHtml.WBMenuTS.Checked     'zobrazit seznam sestaveni, v nichz je tabulka vyuzivana
        vmFILTRI = FrmViewHtml.WBMenuCD.Checked     'zobrazit datovy typ
        vmFILTRR = FrmViewHtml.WBMenuCK.Checked     'zobrazit klic
        vmSS = FrmViewHtml.WBMenuCX.Checked         'zobrazit povinnost
        vmSX = FrmViewHtml.WBMenuCR.Checked         'zobrazit reference
        vmFILTRLC = FrmViewHtml.WBMenuCC.Checked    'zobrazit odkaz na ciselnik
        vmFILTRP = FrmViewHtml.WBMenuCP.Checked     'zobrazit poznamku
        vmFILTRTCS = FrmViewHtml.WBMenuTCS.Checked  'zobrazit nazev souboru tabulky

        ' Copies the globals back into the menu check marks, so the menu shows the same state the
        ' report is built from.
        FrmViewHtml.WBMenuFS.Checked = vmFILTRSESTAVENI     'priznak aktivniho filtru tabulek
        FrmViewHtml.WBMenuVT.Checked = vmVSECHNYTABULKY     'priznak zobrazeni celkoveho prehledu
        FrmViewHtml.WBMenuIO.Checked = vmTEXTIO             'pamatuj si aktulani stav
        FrmViewHtml.WBMenuCS.Checked = vmJENSLOUPCESESTAVENI

        ' The usage codes (I, O, P, V, G) next to columns only exist for the current assembly, so
        ' without the assembly filter the I/O display is turned off no matter what the global
        ' says.
        If vmfs = False Then vmFILTR = False

        '
        ' PRECTI KONFIGURACNI SOUBOR
        '
        Dim piconfigr As Object
        Dim polic As Object
        ' These five arrays hold the lookup records in columns: dimension 1 is the field and
        ' dimension 2 is the record index. They are sized just before the first read.
        Dim dsnul(,), dslok(,), dsgraf(,), dsstat(,), dscis(,) As Object
        Dim pomocny As Object
        ' Reused for each ListViewData item created for a shown table.
        Dim liy As ListViewItem

        ' Data mode: the paging buttons, record info, filter box and apply button become visible,
        ' and the table file-name option is disabled.
        If vmpomocna = "D" Then
            FrmViewHtml.WBMenuD.Checked = True
            FrmViewHtml.WBMenuDFirst.Visible = True
            FrmViewHtml.WBMenuDPrev.Visible = True
            FrmViewHtml.WBMenuDNum.Visible = True
            FrmViewHtml.WBMenuDNext.Visible = True
            FrmViewHtml.WBMenuDLast.Visible = True
            FrmViewHtml.WBMenuDInfo.Visible = True
            FrmViewHtml.WBMenuDFiltr.Visible = True
            FrmViewHtml.WBMenuDDo.Visible = True

            FrmViewHtml.WBMenuTCS.Enabled = False

            ' The tooltip shows the active row filter in upper case. An empty filter means every
            ' record is shown.
            If vmFILTRT = "" Then
                FrmViewHtml.WBMenuDInfo.ToolTipText = "Filtr: všechny záznamy"
            Else
                FrmViewHtml.WBMenuDInfo.ToolTipText = "Filtr: """ & UCase(vmFILTRT) & """"
            End If
        Else
            ' Any mode other than pure D hides the paging and filter controls again and re-enables
            ' the file-name option.
            FrmViewHtml.WBMenuDFirst.Visible = False
            FrmViewHtml.WBMenuDPrev.Visible = False
            FrmViewHtml.WBMenuDNum.Visible = False
            FrmViewHtml.WBMenuDNext.Visible = False
            FrmViewHtml.WBMenuDLast.Visible = False
            FrmViewHtml.WBMenuDInfo.Visible = False
            FrmViewHtml.WBMenuDFiltr.Visible = False
            FrmViewHtml.WBMenuDDo.Visible = False

            FrmViewHtml.WBMenuTCS.Enabled = True
        End If


        'CTENI KONFIGURACNICH SOUBORU
        'nastav
        If vmfs = True And (InStr(vmpomocna, "S") > 0 Or InStr(vmpomocna, "T") > 0) Then
            FrmViewHtml.WBMenuVT.Enabled = True
        Else
            FrmViewHtml.WBMenuVT.Enabled = False
        End If


        'nastav
        If vmpomocna = "C" Then
            FrmViewHtml.WBMenuFS.Enabled = False
            FrmViewHtml.WBMenuD.Enabled = False
        Else
            FrmViewHtml.WBMenuFS.Enabled = True
            FrmViewHtml.WBMenuD.Enabled = True
        End If

        ' This runs after the enable at 104 on purpose: a NODATA tag on the data menu always wins,
        ' unchecking and locking it.
        If FrmViewHtml.WBMenuD.Tag = "NODATA" Then  'vypnuti filtru dat pokud jsou data nekorektni
            FrmViewHtml.WBMenuD.Checked = False
            FrmViewHtml.WBMenuD.Enabled = False
        End If


        'nastav
        If vmpomocna = "C" Or vmpomocna = "D" Or FrmViewHtml.WBMenuD.Checked = True Then
            FrmViewHtml.WBMenuG.Enabled = False
            vmPC = False
        Else
            FrmViewHtml.WBMenuG.Enabled = True
        End If

        'nastav
        If InStr(vmpomocna, "T") > 0 And FrmViewHtml.WBMenuFS.Checked Then
            FrmViewHtml.WBMenuCS.Enabled = True
        Else
            FrmViewHtml.WBMenuCS.Enabled = False
        End If

        'nastav
        If FrmViewHtml.WBMenuD.Checked = True And vmpomocna <> "C" Then
            FrmViewHtml.SplitContainerMain.Panel1Collapsed = False
        Else
            FrmViewHtml.SplitContainerMain.Panel1Collapsed = True
        End If


        'nastav
        FrmViewHtml.WBMenuIO.Enabled = False
        FrmViewHtml.WBMenuCX.Enabled = False
        FrmViewHtml.WBMenuTP.Enabled = False
        FrmViewHtml.WBMenuTF.Enabled = False
        FrmViewHtml.WBMenuTS.Enabled = False
        FrmViewHtml.WBMenuCD.Enabled = False
        FrmViewHtml.WBMenuCK.Enabled = False
        FrmViewHtml.WBMenuCR.Enabled = False
        FrmViewHtml.WBMenuCP.Enabled = False
        FrmViewHtml.WBMenuCC.Enabled = False

        If InStr(vmpomocna, "T") > 0 Then
            FrmViewHtml.WBMenuIO.Enabled = True
            FrmViewHtml.WBMenuCX.Enabled = True
            FrmViewHtml.WBMenuTF.Enabled = True
            FrmViewHtml.WBMenuTP.Enabled = True
            FrmViewHtml.WBMenuCD.Enabled = True
            FrmViewHtml.WBMenuCK.Enabled = True
            FrmViewHtml.WBMenuCR.Enabled = True
            FrmViewHtml.WBMenuCP.Enabled = True
            FrmViewHtml.WBMenuCC.Enabled = True
        End If

        If InStr(vmpomocna, "T") > 0 Or InStr(vmpomocna, "S") > 0 Then
            FrmViewHtml.WBMenuTS.Enabled = True
        End If

        ' If the configuration file is missing, htmlout gets only the closing tags at the end, so
        ' the browser shows an empty page.
        Dim htmlout

        If IO.File.Exists(souborprgcfg) Then
            ' Upper bound -1 in dimension 2 means no records yet. Loops "For kk = 0 To UBound(x,
            ' 2)" then run zero times, and each new record raises the bound by one.
            ReDim dslok(4, -1)
            ReDim dscis(1, -1)
            ReDim dsnul(2, -1)
            ReDim dsgraf(1, -1)
            ReDim dsstat(1, -1)

            ' First pass: only collects lookup records. File number 1 is reused by the second
            ' pass, so it must be closed at 210 before being opened again.
            FileOpen(1, souborprgcfg, OpenMode.Input)
            While EOF(1) <> True
                polic = LineInput(1)
                If polic <> "" Then
                    ' Fields are separated by "#", and field 0 is the record kind. Lines of any
                    ' other kind are ignored in this pass.
                    pomocny = Split(polic, "#")
                    ' ULOHACOPYCOMPARE stores, in order: assembly name (compared with uimode),
                    ' file id, the ";" list of per-column usage codes, the ";" list of per-column
                    ' required flags, and notes. Field 4 of the record is not kept.
                    If pomocny(0) = "ULOHACOPYCOMPARE" Then
                        ' Padding a short record adds empty elements, so indexes up to 6 exist.
                        ' Missing trailing fields then read as empty instead of raising an error.
                        ReDim Preserve pomocny(6)
                        ' Only the last dimension of a multidimensional array can be resized with
                        ' Preserve, which is why records are stored as columns.
                        ReDim Preserve dslok(4, UBound(dslok, 2) + 1)
                        dslok(0, UBound(dslok, 2)) = pomocny(1)
                        dslok(1, UBound(dslok, 2)) = pomocny(2)
                        dslok(2, UBound(dslok, 2)) = pomocny(3)
                        dslok(3, UBound(dslok, 2)) = pomocny(5)
                        dslok(4, UBound(dslok, 2)) = pomocny(6)
                    ElseIf pomocny(0) = "CODEDEF" Then
                        ReDim Preserve pomocny(2)
                        ReDim Preserve dscis(1, UBound(dscis, 2) + 1)
                        dscis(0, UBound(dscis, 2)) = pomocny(1)
                        dscis(1, UBound(dscis, 2)) = pomocny(2)
                    ElseIf pomocny(0) = "FILE" Then
                        ReDim Preserve pomocny(6)
                        ReDim Preserve dsnul(2, UBound(dsnul, 2) + 1)
                        dsnul(0, UBound(dsnul, 2)) = pomocny(1)
                        dsnul(1, UBound(dsnul, 2)) = pomocny(6)
                        dsnul(2, UBound(dsnul, 2)) = pomocny(3)
                    ElseIf pomocny(0) = "GRAF" Then
                        ReDim Preserve pomocny(2)
                        ReDim Preserve dsgraf(1, UBound(dsgraf, 2) + 1)
                        dsgraf(0, UBound(dsgraf, 2)) = pomocny(1)
                        dsgraf(1, UBound(dsgraf, 2)) = pomocny(2)
                    ElseIf pomocny(0) = "STAT" Then
                        ReDim Preserve pomocny(2)
                        ReDim Preserve dsstat(1, UBound(dsstat, 2) + 1)
                        dsstat(0, UBound(dsstat, 2)) = pomocny(1)
                        dsstat(1, UBound(dsstat, 2)) = pomocny(2)
                    End If
                End If
            End While
            ' Closed here because the second pass reopens the same file number for every section
            ' letter.
            FileClose(1)

            'predgenerovat html
            '

            'hlavicka
            htmlout = "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Frameset//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-frameset.dtd"">" & vbNewLine
            Dim foncolor As Object
            ' With the background hidden the page body is white; otherwise it is light grey.
            If vmSM = True Then
                foncolor = "white"
            Else
                foncolor = "#C0C0C0"
            End If

            htmlout = htmlout & "<HTML><HEAD></HEAD><BODY style=""font-family: Arial; font-size:12px; background-color: " & foncolor & "; color: black;"">" & vbNewLine

            ' These flags record whether each code-list subsection header has been written. They
            ' are set only once, before the letter loop, so each header appears at most once per
            ' call, at the first record of its kind. Subsection order therefore follows the
            ' configuration file.
            Dim prgid1, prgid2, priznakpriprava, articles, datovymodel As Object
            Dim mantabdef As Object


            Dim ii, kk, ff

            prgid1 = False
            prgid2 = False
            priznakpriprava = False
            datovymodel = False
            articles = False
            mantabdef = False

            'definice stylu prezentace
            '
            Dim mainmatieorg, nazevmaintable, stylkuda, stylnadpisy, stylpopis, stylsldot
            Dim stylmatiecode, stylmatievyp, stylmatiedef, stylmatienepouz, stylmatiebyv, stylmatiebyvgyo, stylmatiebyvgy

            ' The legend ties these styles to codes: stylmatiecode is I, stylmatievyp is P,
            ' stylmatiedef is V, stylmatiebyv is O, stylmatiebyvgyo is G, stylmatiebyvgy is
            ' table-level I/O, and stylkuda or stylmatienepouz mark unused X. The form
            ' "background-color: #RRGGBB; color: #RRGGBB" matters because list item colors are
            ' parsed out of these strings.
            mainmatieorg = "font-family: Arial; background-color: #5E5E5E; color: white; padding: 10px;"
            nazevmaintable = "font-family: Arial; border-style: none; background-color: #5E5E5E; color: #FFFFFF;"
            stylkuda = "font-family: Arial; border-style: none; background-color: #B4B4B4; color: #808080;"
            stylnadpisy = "font-family: Arial; border-style: none; background-color: #FFFFFF; color: #000000;"

            stylpopis = "font-family: Arial; border-style: none; background-color: #B8B8B8; color: #808080;"
            stylsldot = "font-family: Arial; border-style: none; background-color: #FFFFFF; color: #C0C0C0;"
            stylmatiecode = "font-family: Arial; border-style: none; background-color: #A5C460; color: #000000;"
            stylmatievyp = "font-family: Arial; border-style: none; background-color: #C5D6A0; color: #000000;"
            stylmatiedef = "font-family: Arial; border-style: none; background-color: #ECC06C; color: #000000;"
            stylmatienepouz = "font-family: Arial; border-style: none; background-color: #B4B4B4; color: #808080;"
            stylmatiebyv = "font-family: Arial; border-style: none; background-color: #F18181; color: #000000;"
            stylmatiebyvgyo = "font-family: Arial; border-style: none; background-color: #A7A9FF; color: #000000;"
            stylmatiebyvgy = "font-family: Arial; border-style: none; background-color: #ECC06C; color: #000000;"


            ' Each character of vmpomocna writes one section, so "TS" gives table detail followed
            ' by the overview. A letter other than T, S, C or D still adds the footer paragraph
            ' and nothing else.
            For ii = 1 To Len(vmpomocna)
                vmfilteredtabtype = Mid(vmpomocna, ii, 1)
                ' Sections after the first start on a new printed page.
                If ii > 1 Then htmlout = htmlout & "<P STYLE=""page-break-before: always;"">" & vbNewLine

                If vmfilteredtabtype = "T" Then
                    htmlout = htmlout & "<H1 style=""" & mainmatieorg & """>Datový model - tabulky</H1>" & vbNewLine
                ElseIf vmfilteredtabtype = "S" Then
                    htmlout = htmlout & "<H1 style=""" & mainmatieorg & """>Datový model - přehled tabulek</H1>" & vbNewLine
                ElseIf vmfilteredtabtype = "C" Then
                    htmlout = htmlout & "<H1 style=""" & mainmatieorg & """>Datový model - číselníky</H1>" & vbNewLine
                End If

                'tabulka dat
                If (vmfilteredtabtype = "S" Or (vmfilteredtabtype = "D" And vmtabulka = "")) Then
                    htmlout = htmlout & "<TABLE WIDTH=""100%"">" & vbNewLine
                ElseIf vmfilteredtabtype = "C" Then
                    htmlout = htmlout & "<TABLE WIDTH=""100%"">" & vbNewLine
                End If

                ' piconfigr counts cards in the overview grid. It is reset for each section so
                ' every grid starts on a new row.
                piconfigr = 0
                ' Second pass, repeated once per section letter, because each section writes its
                ' rows in configuration-file order.
                FileOpen(1, souborprgcfg, OpenMode.Input)
                While EOF(1) <> True
                    polic = LineInput(1)
                    If polic <> "" Then
                        pomocny = Split(polic, "#")

                        Dim stylcode, stylmatie, stylmatieorg, stylradek
                        Dim reftab, skvystab, reftabnazev, skvystabzn, vsloupci, reltab, ciselniky, notes
                        Dim vmsytovane, vmreferencedata
                        Dim vypaktsestaveni, zobrazitsloupce, carka

                        ' Table sections (T, S, D) are driven only by FILE records. The code-list
                        ' section uses CODEDEF, CODE, GRAF, GRAFCODE, STAT and STATCODE.
                        If vmfilteredtabtype = "T" Or vmfilteredtabtype = "S" Or vmfilteredtabtype = "D" Then
                            If pomocny(0) = "FILE" Then
                                ' FILE records with an empty column list are skipped. This pass
                                ' reads fields up to 11 without padding, so a FILE line needs
                                ' twelve fields or the error handler runs.
                                If pomocny(3) <> "" Then
                                    ' FILE field layout: 1 id, 2 data file name, 3 column names, 4
                                    ' data type codes, 5 description, 6 table name, 7 column
                                    ' descriptions, 8 key flags, 9 relations, 10 code-list ids, 11
                                    ' notes. The lists are ";"-separated and aligned by column
                                    ' index.
                                    reftab = Split(pomocny(3), ";")
                                    skvystab = Split(pomocny(7), ";")
                                    reftabnazev = Split(pomocny(4), ";")
                                    ' skvystabzn starts as another copy of the column names and
                                    ' works as a per-column marker. Emptying an entry hides that
                                    ' column. In D mode the entries are replaced by prepared
                                    ' header-cell HTML.
                                    skvystabzn = Split(pomocny(3), ";")
                                    vsloupci = Split(pomocny(8), ";")
                                    reltab = Split(pomocny(9), ";")
                                    ciselniky = Split(pomocny(10), ";") 'ciselniky

                                    notes = Split(pomocny(11), ";") 'poznamky

                                    ' Pads the description, type and marker lists to the column
                                    ' count, so indexing by kk cannot run past their ends.
                                    ReDim Preserve skvystab(UBound(reftab))
                                    ReDim Preserve reftabnazev(UBound(reftab))
                                    ReDim Preserve skvystabzn(UBound(reftab))

                                    ' Defaults for a table not used in the current assembly: code
                                    ' "X", grey style, and no per-column codes or required flags.
                                    vmsytovane = Nothing
                                    vmreferencedata = Nothing
                                    vypaktsestaveni = False
                                    stylcode = "X"
                                    stylmatieorg = ""
                                    stylradek = ""
                                    stylmatie = stylkuda
                                    ' With the assembly filter on, the first ULOHACOPYCOMPARE row
                                    ' whose file id matches and whose assembly equals uimode marks
                                    ' the table as used and decides its code.
                                    If vmfs = True Then
                                        For kk = 0 To UBound(dslok, 2)
                                            If dslok(1, kk) = pomocny(1) And dslok(0, kk) = uimode Then
                                                vypaktsestaveni = True
                                                ' Classification of the usage list: empty gives no
                                                ' code; "G;G" gives G; "O;X" gives O; "I;P" and
                                                ' "G;I" give I. Any list with O or V alongside I, P
                                                ' or V, such as "O;P" or "I;V", gives I/O.
                                                If dslok(2, kk) = "" Then
                                                    stylcode = ""
                                                    stylmatie = stylnadpisy
                                                ElseIf InStr(dslok(2, kk), "G") > 0 And
                                                        InStr(dslok(2, kk), "O") = 0 And
                                                        InStr(dslok(2, kk), "I") = 0 And
                                                        InStr(dslok(2, kk), "P") = 0 And
                                                        InStr(dslok(2, kk), "V") = 0 Then
                                                    stylcode = "G"
                                                    stylmatie = stylmatiebyvgyo
                                                ElseIf InStr(dslok(2, kk), "O") > 0 And
                                                        InStr(dslok(2, kk), "I") = 0 And
                                                        InStr(dslok(2, kk), "P") = 0 And
                                                        InStr(dslok(2, kk), "V") = 0 Then
                                                    stylcode = "O"
                                                    stylmatie = stylmatiebyv
                                                ElseIf InStr(dslok(2, kk), "O") = 0 And
                                                        InStr(dslok(2, kk), "V") = 0 Then
                                                    stylcode = "I"
                                                    stylmatie = stylmatiecode
                                                Else
                                                    stylcode = "I/O"
                                                    stylmatie = stylmatiebyvgy
                                                End If

                                                ' Per-column usage codes and required flags for this
                                                ' assembly, aligned with the column list.
                                                vmsytovane = Split(dslok(2, kk), ";")
                                                vmreferencedata = Split(dslok(3, kk), ";")

                                                Exit For
                                            End If
                                        Next
                                    Else
                                        ' Without the filter every table counts as used. The first
                                        ' matching row from any assembly only decides whether the
                                        ' table is shown as geographic G.
                                        vypaktsestaveni = True
                                        For kk = 0 To UBound(dslok, 2)
                                            If dslok(1, kk) = pomocny(1) Then
                                                If InStr(dslok(2, kk), "G") > 0 Then
                                                    stylcode = "G"
                                                    stylmatie = stylmatiebyvgyo
                                                Else
                                                    stylcode = ""
                                                    stylmatie = stylnadpisy
                                                End If
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' If no row matched, these are still Nothing. Resizing makes
                                    ' them arrays with one element per column, so later per-column
                                    ' lookups read empty values instead of failing.
                                    ReDim Preserve vmsytovane(UBound(reftab))
                                    ReDim Preserve vmreferencedata(UBound(reftab))

                                    ' Used tables get the dark header and white rows, while unused
                                    ' ones get grey header and grey rows.
                                    If vypaktsestaveni = True Then
                                        stylmatieorg = nazevmaintable
                                        stylradek = stylnadpisy
                                    Else
                                        stylmatieorg = stylkuda
                                        stylradek = stylpopis
                                    End If

                                    ' A table is shown if it is used or the all-tables option is
                                    ' on. G tables are hidden whenever geographic reference data
                                    ' is off.
                                    If vypaktsestaveni = True Or vmVT = True Then
                                        zobrazitsloupce = True
                                    Else
                                        zobrazitsloupce = False
                                    End If

                                    If vmPC = False And stylcode = "G" Then
                                        zobrazitsloupce = False
                                    End If

                                    ' The detailed layout is used for every shown table in T, but
                                    ' in D only for the table whose file id equals vmTABLE.
                                    If zobrazitsloupce = True And (vmfilteredtabtype = "T" Or (vmfilteredtabtype = "D" And pomocny(1) = vmtabulka)) Then

                                        htmlout = htmlout & "<TABLE WIDTH=""100%"">" & vbNewLine
                                        ' Title row: table name in large type, then the
                                        ' description. The file id follows on its own line when
                                        ' that option is on.
                                        htmlout = htmlout & "<TR style=""" & stylmatie & """><TD><B><BIG><BIG>" & pomocny(6) & "</BIG></BIG>&nbsp;&nbsp;" & pomocny(5) & "</B>" 'nazev tabulky
                                        If vmFILTRTCS = True Then
                                            htmlout = htmlout & "<BR><B>[" & pomocny(1) & "]</B>"    'nazev souboru
                                        End If

                                        ' The table's usage code is printed in its own cell only
                                        ' under the assembly filter.
                                        If vmfs = True Then htmlout = htmlout & "<TD WIDTH=""25"" ALIGN=""center"">" & stylcode & vbNewLine
                                        htmlout = htmlout & "</TABLE>" & vbNewLine


                                        htmlout = htmlout & "<TABLE WIDTH=""100%"">" & vbNewLine

                                        ' These header cells must match the optional cells added
                                        ' to each row below, in the same order and under the same
                                        ' flags, or the columns shift.
                                        If vmfilteredtabtype = "T" Then
                                            htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH COLSPAN=""2"" WIDTH=""180"">Sloupec<TH>Název sloupce" 'hlavicka tabulky

                                            If vmFILTRI = True Then htmlout = htmlout & "<TH WIDTH=""70"">Datový typ"
                                            If vmSS = True Then htmlout = htmlout & "<TH WIDTH=""70"">Povinné"
                                            If vmFILTRR = True Then htmlout = htmlout & "<TH WIDTH=""50"">Klíč"
                                            If vmSX = True Then htmlout = htmlout & "<TH WIDTH=""120"">Reference"
                                            If vmFILTRLC = True Then htmlout = htmlout & "<TH WIDTH=""80"">Číselník"
                                            If vmFILTRP = True Then htmlout = htmlout & "<TH WIDTH=""100"">Poznámka"

                                            htmlout = htmlout & vbNewLine
                                        ElseIf vmfilteredtabtype = "D" Then
                                            ' In D the header row is only opened here. Its cells
                                            ' are prepared per column in the loop below and
                                            ' emitted in the data file's header order.
                                            htmlout = htmlout & "<TR>"
                                        End If

                                        For kk = 0 To UBound(reftab)
                                            Dim stylvarcomm

                                            ' Column colouring by usage code applies only to
                                            ' tables used in the current assembly under the
                                            ' filter. Other tables get grey cells when filtered
                                            ' and white ones otherwise.
                                            If vmfs = True And vypaktsestaveni = True Then 'over zobazeni sloupce pro sestaveni
                                                stylvarcomm = stylmatiecode
                                                stylradek = stylnadpisy
                                                If vmfs = True Then
                                                    If vmsytovane(kk) = "G" Then
                                                        stylvarcomm = stylmatiebyvgyo
                                                    ElseIf vmsytovane(kk) = "I" Then
                                                        stylvarcomm = stylmatiecode
                                                    ElseIf vmsytovane(kk) = "P" Then
                                                        stylvarcomm = stylmatievyp
                                                    ElseIf vmsytovane(kk) = "V" Then
                                                        stylvarcomm = stylmatiedef
                                                    ElseIf vmsytovane(kk) = "O" Then
                                                        stylvarcomm = stylmatiebyv
                                                    ElseIf vmsytovane(kk) = "" Then
                                                        stylvarcomm = stylnadpisy
                                                    Else
                                                        ' Any code other than G, I, P, V, O or empty, such
                                                        ' as "X", marks an unused column. When columns are
                                                        ' restricted to the assembly, that column is emptied
                                                        ' in skvystabzn and so disappears from T rows and
                                                        ' from D headers and cells.
                                                        stylvarcomm = stylmatienepouz
                                                        stylradek = stylsldot
                                                        If vmFILTRN = True Then
                                                            skvystabzn(kk) = ""
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                If vmfs = True Then
                                                    stylvarcomm = stylpopis
                                                Else
                                                    stylvarcomm = stylnadpisy
                                                End If
                                            End If

                                            ' One T row per column not hidden by the marker list.
                                            If vmfilteredtabtype = "T" And skvystabzn(kk) <> "" Then
                                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD WIDTH=""30"" style=""" & stylvarcomm & """>"

                                                ' For example, column 3 with the filter on, no
                                                ' column restriction and I/O display on, with code
                                                ' "O", gives "03:&nbsp;O". With the restriction on,
                                                ' the number and separator are dropped.
                                                If vmFILTRN = False Or vmfs = False Then
                                                    htmlout = htmlout & Format(kk, "00")
                                                End If

                                                'pridej cislovani
                                                If vmFILTRN = False And (vmFILTR = True And vmfs = True) Then
                                                    htmlout = htmlout & ":&nbsp;"
                                                End If


                                                If vmFILTR = True And vmfs = True Then
                                                    htmlout = htmlout & vmsytovane(kk)
                                                End If

                                                htmlout = htmlout & "<TD WIDTH=""150"">" & reftab(kk) 'sloupec


                                                If kk <= UBound(skvystab) Then 'popis sloupce
                                                    htmlout = htmlout & "<TD>" & skvystab(kk)
                                                Else
                                                    htmlout = htmlout & "<TD>&nbsp;"
                                                End If

                                                'datovy typ
                                                If vmFILTRI = True Then
                                                    ' Prints the raw type code and then a label: C text,
                                                    ' N number, D date. Other codes get only a space.
                                                    htmlout = htmlout & "<TD WIDTH=""70"">" & reftabnazev(kk)
                                                    If kk <= UBound(reftabnazev) Then
                                                        If reftabnazev(kk) = "C" Then
                                                            htmlout = htmlout & " (text)"
                                                        ElseIf reftabnazev(kk) = "N" Then
                                                            htmlout = htmlout & " (číslo)"
                                                        ElseIf reftabnazev(kk) = "D" Then
                                                            htmlout = htmlout & " (datum)"
                                                        Else
                                                            htmlout = htmlout & "&nbsp;"
                                                        End If
                                                    Else
                                                        htmlout = htmlout & "&nbsp;"
                                                    End If
                                                End If

                                                ' povinna
                                                If vmSS = True Then
                                                    htmlout = htmlout & "<TD WIDTH=""50"">"
                                                    ' Required flags come from the matching assembly
                                                    ' row: Y yes, N no, P conditional. Tables without a
                                                    ' matching row show blanks.
                                                    If vmreferencedata(kk) = "Y" Then
                                                        htmlout = htmlout & "Ano"
                                                    ElseIf vmreferencedata(kk) = "N" Then
                                                        htmlout = htmlout & "Ne"
                                                    ElseIf vmreferencedata(kk) = "P" Then
                                                        htmlout = htmlout & "Podmíněně"
                                                    Else
                                                        htmlout = htmlout & "&nbsp;"
                                                    End If
                                                End If

                                                ' klic
                                                If vmFILTRR = True Then
                                                    htmlout = htmlout & "<TD WIDTH=""50"">"
                                                    ' Key flags come from FILE field 8: Y yes, N no,
                                                    ' anything else blank.
                                                    If kk <= UBound(vsloupci) Then
                                                        If vsloupci(kk) = "Y" Then
                                                            htmlout = htmlout & "Ano"
                                                        ElseIf vsloupci(kk) = "N" Then
                                                            htmlout = htmlout & "Ne"
                                                        Else
                                                            htmlout = htmlout & "&nbsp;"
                                                        End If
                                                    Else
                                                        htmlout = htmlout & "&nbsp;"
                                                    End If
                                                End If

                                                ' odkaz na tabulku
                                                Dim reftabzobraz, dvoudub

                                                If vmSX = True Then
                                                    htmlout = htmlout & "<TD WIDTH=""120"">"
                                                    reftabzobraz = "&nbsp;"
                                                    ' A relation "FILEID:n" is resolved against FILE
                                                    ' records by id. For example, "F2:1", where F2 has
                                                    ' table name Tab and columns "A;B", gives "Tab.B".
                                                    ' The loop has no exit, so the last matching FILE
                                                    ' record wins, and a non-numeric n keeps the error
                                                    ' text.
                                                    If kk <= UBound(reltab) Then
                                                        If reltab(kk) <> "" Then
                                                            reftabzobraz = "chybějící nebo chybná definice relace [? " & reltab(kk) & " ?]"

                                                            dvoudub = Split(reltab(kk), ":")
                                                            ' Padding ensures dvoudub(1) exists when the entry
                                                            ' has no colon. The IsNumeric test then fails and
                                                            ' the error text is shown.
                                                            ReDim Preserve dvoudub(1)
                                                            For ff = 0 To UBound(dsnul, 2)
                                                                If dsnul(0, ff) = dvoudub(0) And IsNumeric(dvoudub(1)) = True Then
                                                                    Dim rotab
                                                                    rotab = Split(dsnul(2, ff), ";")
                                                                    reftabzobraz = dsnul(1, ff) & "." & rotab(dvoudub(1))
                                                                End If

                                                            Next
                                                        End If
                                                    End If

                                                    htmlout = htmlout & reftabzobraz
                                                End If

                                                'ciselnik
                                                Dim ciselnikzob

                                                If vmFILTRLC = True Then
                                                    htmlout = htmlout & "<TD WIDTH=""80"">"
                                                    ciselnikzob = "&nbsp;"

                                                    ' A code-list id is matched against CODEDEF records
                                                    ' and the first match supplies the description. An
                                                    ' unknown id shows the error text with the id
                                                    ' inside.
                                                    If kk <= UBound(ciselniky) Then
                                                        If ciselniky(kk) <> "" Then
                                                            ciselnikzob = "chybějící nebo chybná definice číselníku [? " & ciselniky(kk) & " ?]"
                                                            For ff = 0 To UBound(dscis, 2)
                                                                If dscis(0, ff) = ciselniky(kk) Then
                                                                    ciselnikzob = dscis(1, ff)
                                                                    Exit For
                                                                End If
                                                            Next
                                                        End If
                                                    End If
                                                    htmlout = htmlout & ciselnikzob
                                                End If

                                                'poznamka
                                                If vmFILTRP = True Then
                                                    htmlout = htmlout & "<TD WIDTH=""100"">"
                                                    ' The note comes from FILE field 11. An empty or
                                                    ' missing note gives a blank cell.
                                                    If kk <= UBound(notes) Then
                                                        If notes(kk) <> "" Then
                                                            htmlout = htmlout & notes(kk)
                                                        Else
                                                            htmlout = htmlout & "&nbsp;"
                                                        End If
                                                    Else
                                                        htmlout = htmlout & "&nbsp;"
                                                    End If
                                                End If

                                                Dim polivnapopis

                                                htmlout = htmlout & vbNewLine
                                                htmlout = htmlout & polivnapopis

                                            ElseIf vmfilteredtabtype = "D" And skvystabzn(kk) <> "" Then

                                                ' The D header cell holds the column name, an
                                                ' optional number and usage code, and the column
                                                ' description in small type. It is stored back into
                                                ' skvystabzn so the header loop can emit it by
                                                ' column name.
                                                skvystabzn(kk) = "<TH style=""" & stylvarcomm & """ VALIGN=TOP>" & reftab(kk) & "<BR>"

                                                If vmFILTRN = False Then
                                                    skvystabzn(kk) = skvystabzn(kk) & Format(kk, "00")
                                                End If

                                                If vmFILTRN = False And vmFILTR = True Then
                                                    skvystabzn(kk) = skvystabzn(kk) & ":&nbsp;"
                                                End If

                                                If vmFILTR = True Then
                                                    skvystabzn(kk) = skvystabzn(kk) & vmsytovane(kk)
                                                End If

                                                skvystabzn(kk) = skvystabzn(kk) & "<BR><SMALL>" & skvystab(kk) & "</SMALL>"

                                            End If

                                        Next

                                        If vmfilteredtabtype = "D" Then

                                            Dim zpravapredtabulkou
                                            Dim zacito, kolik, zrovna, GeodrpPrep, datakeyok, radku, polozky, hodnoty, pzmode
                                            ' The data file name is taken relative to adresarvar.
                                            ' A missing file produces a single message row instead
                                            ' of data.
                                            zpravapredtabulkou = adresarvar & "\" & pomocny(2)


                                            If IO.File.Exists(zpravapredtabulkou) Then

                                                ' The page number is kept in the tag between calls
                                                ' and defaults to page 1 when the tag is empty or
                                                ' not numeric.
                                                If Not IsNumeric(FrmViewHtml.WBMenuDNum.Tag) Then FrmViewHtml.WBMenuDNum.Tag = 1
                                                zacito = CInt(FrmViewHtml.WBMenuDNum.Tag)

                                                ' Number of matching rows per page. The page window
                                                ' and the page count both use it.
                                                kolik = 1000

                                                FileOpen(2, zpravapredtabulkou, OpenMode.Input)

                                                ' The first line of the data file is its header,
                                                ' split by the module delimiter odd.
                                                zrovna = Split(LineInput(2), odd)

                                                GeodrpPrep = ""

                                                ' Header cells follow the data file's header order.
                                                ' A header name that matches a visible column emits
                                                ' its prepared cell. Unmatched names get a plain
                                                ' cell unless columns are restricted to the
                                                ' assembly.
                                                For piconfigr = 0 To UBound(zrovna)

                                                    datakeyok = False

                                                    For kk = 0 To UBound(reftab)

                                                        If zrovna(piconfigr) = reftab(kk) And skvystabzn(kk) <> "" Then
                                                            htmlout = htmlout & skvystabzn(kk)
                                                            datakeyok = True
                                                        End If

                                                    Next

                                                    If datakeyok = False And vmFILTRN = False Then
                                                        htmlout = htmlout & "<TD>" & zrovna(piconfigr)
                                                    End If

                                                Next

                                                hodnoty = New String() {}
                                                htmlout = htmlout & "" & Join(hodnoty, "")

                                                radku = 0
                                                ' Each remaining line is a data row split by the
                                                ' same delimiter.
                                                While EOF(2) <> True
                                                    polozky = LineInput(2)
                                                    hodnoty = Split(polozky, odd)
                                                    ' Filter syntax: empty shows all rows, and text
                                                    ' without a colon is searched in the whole line
                                                    ' ignoring case. "n:NULL" and "n:NOTNULL" test
                                                    ' whether column n is empty or not, and "n:text"
                                                    ' tests whether column n contains text. For example,
                                                    ' "2:abc" keeps rows whose third field contains
                                                    ' "abc".
                                                    pzmode = Split(vmFILTRT, ":")
                                                    ReDim Preserve pzmode(1)
                                                    ' A non-numeric or out-of-range column number falls
                                                    ' back to column 0 with "$$$$" as the search text.
                                                    If IsNumeric(pzmode(0)) = False Then pzmode(0) = 0 : pzmode(1) = "$$$$"
                                                    If pzmode(0) > UBound(hodnoty) Or pzmode(0) < 0 Then pzmode(0) = 0 : pzmode(1) = "$$$$"
                                                    If vmFILTRT = "" Or (InStr(vmFILTRT, ":") = 0 And InStr(polozky, vmFILTRT, CompareMethod.Text) > 0) Or
                                                            (InStr(vmFILTRT, ":NULL") > 0 And hodnoty(pzmode(0)) = "") Or
                                                            (InStr(vmFILTRT, ":NOTNULL") > 0 And hodnoty(pzmode(0)) <> "") Or
                                                            (InStr(vmFILTRT, ":") > 0 And InStr(hodnoty(pzmode(0)), pzmode(1), CompareMethod.Text) > 0) Then
                                                        radku = radku + 1
                                                        ' Only matching rows inside the page window are
                                                        ' written. Page 3 covers matches 2001 to 3000, while
                                                        ' page 1 covers 1 to 1000.
                                                        If radku >= ((zacito - 1) * kolik) + 1 And radku < (zacito * kolik) + 1 Then
                                                            hodnoty = Split(polozky, odd)
                                                            polozky = "<TR style=""" & stylnadpisy & """>"

                                                            ' Data cells are chosen by position against the
                                                            ' column list, not by header name. Data file columns
                                                            ' are therefore assumed to follow the FILE column
                                                            ' order for hidden columns to line up.
                                                            For kk = 0 To UBound(hodnoty)
                                                                If kk <= UBound(skvystabzn) Then
                                                                    If skvystabzn(kk) <> "" Then
                                                                        polozky = polozky & "<TD>" & hodnoty(kk)
                                                                    End If
                                                                End If
                                                            Next
                                                            htmlout = htmlout & polozky
                                                            polozky = ""
                                                        ElseIf radku > ((zacito - 1) * kolik) + 1 And IsNumeric(FrmViewHtml.WBMenuDInfo.Tag) Then
                                                            Exit While
                                                        End If
                                                    End If
                                                End While

                                                If Not IsNumeric(FrmViewHtml.WBMenuDInfo.Tag) Then
                                                    ' The page count is Floor((radku - 1) / 1000) + 1 and is
                                                    ' stored in the tag, so later calls can stop early.
                                                    ' For example, 2500 matching rows give Floor(2.499) +
                                                    ' 1 = 3, and zero matching rows still give 1.
                                                    FrmViewHtml.WBMenuDInfo.Tag = IIf(radku > 0, Math.Floor((radku - 1) / kolik) + 1, 1)
                                                    FrmViewHtml.WBMenuDInfo.Text = radku & " záznamů"
                                                End If
                                                ' Shows "page/pages" from the current page and the
                                                ' stored page count.
                                                FrmViewHtml.WBMenuDNum.Text = zacito & "/" & FrmViewHtml.WBMenuDInfo.Tag
                                                FileClose(2)


                                            Else

                                                htmlout = htmlout & "<TR style=""" & stylnadpisy & """><TD>" & "Datový soubor nebyl nalezen !"
                                            End If

                                        End If


                                        htmlout = htmlout & "</TABLE>" & vbNewLine


                                        'datovy soubor tabulky
                                        If vmFILTRH = True Then
                                            ' Shows the data file name from FILE field 2 under the
                                            ' table.
                                            htmlout = htmlout & "Název datového souboru tabulky: " & pomocny(2) & "<BR>" & vbNewLine
                                        End If

                                        'vyuziti tabulky v sestavenich
                                        If vmFILTRC = True Then
                                            ' Lists every assembly with a ULOHACOPYCOMPARE row for
                                            ' this file, comma-separated. carka adds a separator
                                            ' before every entry but the first.
                                            htmlout = htmlout & "Tabulka je využívána v sestaveních: "
                                            carka = False
                                            For kk = 0 To UBound(dslok, 2)
                                                If dslok(1, kk) = pomocny(1) Then
                                                    If carka = True Then htmlout = htmlout & ", "
                                                    htmlout = htmlout & dslok(0, kk)
                                                    carka = True
                                                End If
                                            Next
                                            htmlout = htmlout & "<BR>" & vbNewLine
                                        End If


                                        'poznamky pro sestaveni
                                        If vmFILTRS = True Then
                                            For kk = 0 To UBound(dslok, 2)
                                                ' Under the filter, only the current assembly's
                                                ' non-empty note is shown. Without it, notes from
                                                ' all assemblies are shown, each labelled with its
                                                ' assembly name.
                                                If dslok(1, kk) = pomocny(1) And dslok(4, kk) <> "" And
                                                            (dslok(0, kk) = uimode Or vmfs = False) Then
                                                    If vmfs = False Then
                                                        htmlout = htmlout & "Poznámky pro sestavení " & dslok(0, kk) & ": "
                                                    Else
                                                        htmlout = htmlout & "Poznámky pro aktuální sestavení: "
                                                    End If
                                                    htmlout = htmlout & dslok(4, kk) & "<BR>" & vbNewLine
                                                End If
                                            Next
                                        End If

                                        htmlout = htmlout & "<P>" & vbNewLine


                                    ElseIf zobrazitsloupce = True And (vmfilteredtabtype = "S" Or (vmfilteredtabtype = "D" And vmtabulka = "")) Then
                                        'radku tabulkovej vypis
                                        piconfigr = piconfigr + 1

                                        ' A new grid row starts every vmsloupcu cards. With 3
                                        ' columns, cards 1, 4 and 7 open rows because (card - 1) /
                                        ' 3 is then a whole number.
                                        If (piconfigr - 1) / vmsloupcu = Math.Round((piconfigr - 1) / vmsloupcu) Then
                                            htmlout = htmlout & "<TR VALIGN=""top"">"
                                        End If

                                        htmlout = htmlout & "<TD style=""" & stylradek & """>"

                                        'specificke vypisy podle typu tabulky
                                        htmlout = htmlout & "<TABLE WIDTH=""100%"" style=""" & stylradek & "height: 100%;"">" & vbNewLine
                                        ' Card header: the table name and its usage code in the
                                        ' table's colour. Below it are the optional file id and
                                        ' the description.
                                        htmlout = htmlout & "<TR><TD style=""" & stylmatie & """><B><BIG>" & pomocny(6) & "</BIG></B><TD ALIGN=""center"" width=""15%"" style=""" & stylmatie & """>" & stylcode

                                        htmlout = htmlout & "<TR><TD COLSPAN=""2"" style=""" & stylradek & """>"
                                        If vmFILTRTCS = True Then
                                            htmlout = htmlout & "[" & pomocny(1) & "]<BR>"    'nazev souboru
                                        End If

                                        htmlout = htmlout & pomocny(5)


                                        'seznam sestaveni
                                        If vmFILTRC = True Then
                                            ' The assembly list is set below a rule in small type.
                                            ' The footer note for S explains it.
                                            htmlout = htmlout & "<BR><HR><SMALL>"
                                            carka = False
                                            For kk = 0 To UBound(dslok, 2)
                                                If dslok(1, kk) = pomocny(1) Then
                                                    If carka = True Then htmlout = htmlout & ", "
                                                    htmlout = htmlout & dslok(0, kk)
                                                    carka = True
                                                End If
                                            Next
                                            htmlout = htmlout & "</SMALL>"
                                        End If


                                        htmlout = htmlout & "</TABLE>" & vbNewLine
                                    End If


                                    ' Each shown table also becomes a list item whose colours
                                    ' match its HTML style. This is skipped while paging data, so
                                    ' the list built earlier stays as it was.
                                    If zobrazitsloupce = True And vmLISTOVANIDATY = False Then

                                        liy = New ListViewItem


                                        liy.Text = pomocny(6) & vbNewLine & pomocny(5) & Space(100)
                                        ' The tag holds the file id from field 1, which the data view matches.
                                        liy.Tag = pomocny(1)
                                        liy.ToolTipText = pomocny(6) & vbNewLine & pomocny(5)
                                        liy.UseItemStyleForSubItems = True

                                        ' The match on " color: #" needs the leading space, so it
                                        ' skips "background-color: #". The offset of 8 lands on
                                        ' "#", and 7 characters give "#RRGGBB". If the colour is
                                        ' missing, black is used.
                                        If InStr(stylmatie, " color: #") > 0 Then liy.ForeColor = ColorTranslator.FromHtml(Mid(stylmatie, InStr(stylmatie, " color: #", CompareMethod.Text) + 8, 7)) Else liy.ForeColor = Color.Black

                                        ' The offset of 19 past the start of " background-color:
                                        ' #" lands on "#", and 7 characters give the background
                                        ' colour. White is used when the style has none.
                                        If InStr(stylmatie, " background-color: #") > 0 Then liy.BackColor = ColorTranslator.FromHtml(Mid(stylmatie, InStr(stylmatie, " background-color: #", CompareMethod.Text) + 19, 7)) Else _
                                        liy.BackColor = Color.White

                                        FrmViewHtml.ListViewData.Items.Add(liy)
                                    End If
                                End If
                            End If

                        ElseIf vmfilteredtabtype = "C" Then
                            ' Code-list rows always use the dark header style and white rows, with
                            ' no assembly colouring.
                            stylmatieorg = nazevmaintable
                            stylradek = stylnadpisy

                            Dim hapopis, grafpopis

                            ' CODEDEF rows show the name in field 2, an optional id in brackets
                            ' from field 1, and the description in field 3.
                            If pomocny(0) = "CODEDEF" Then
                                If prgid1 = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Seznam číselníků</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH>Číselník<TH COLSPAN=""2"">Popis" & vbNewLine
                                    prgid1 = True
                                End If
                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & pomocny(2)
                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]" & "<BR>" & vbNewLine
                                End If
                                htmlout = htmlout & "<TD COLSPAN=""2"">" & pomocny(3) & vbNewLine

                            ElseIf pomocny(0) = "CODE" Then
                                ' CODE rows: field 1 is the code-list id looked up in the CODEDEF
                                ' descriptions, field 3 is the item, field 2 is shown in brackets,
                                ' and field 4 is the item description.
                                If prgid2 = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Číselníky datových tabulek</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH WIDTH=""150"">Číselník<TH WIDTH=""150"">Položka<TH>Popis" & vbNewLine
                                    prgid2 = True
                                End If

                                For ff = 0 To UBound(dscis, 2)
                                    ' The error text is set again on each pass of the loop and
                                    ' replaced by the description of the first CODEDEF with the
                                    ' same id.
                                    hapopis = "chybná nebo chybějící definice číselníku [?" & pomocny(1) & "?]"
                                    If dscis(0, ff) = pomocny(1) Then
                                        hapopis = dscis(1, ff)
                                        Exit For
                                    End If
                                Next

                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & hapopis

                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(3)


                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(2) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(4) & vbNewLine

                            ElseIf pomocny(0) = "GRAF" Then
                                ' GRAF rows list chart types: field 2 is the name, field 1 the
                                ' bracketed id, and field 3 the description.
                                If priznakpriprava = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Typy grafů</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH>Typ grafu<TH COLSPAN=""2"">Popis" & vbNewLine
                                    priznakpriprava = True
                                End If

                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & pomocny(2)

                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]"
                                End If

                                htmlout = htmlout & "<TD COLSPAN=""2"">" & pomocny(3) & vbNewLine

                            ElseIf pomocny(0) = "GRAFCODE" Then
                                ' GRAFCODE rows resolve field 1 against the GRAF descriptions,
                                ' using the same column layout as CODE rows.
                                If datovymodel = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Číselníky pro grafy</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH WIDTH=""150"">Graf<TH WIDTH=""150"">Položka<TH>Popis" & vbNewLine
                                    datovymodel = True
                                End If

                                For ff = 0 To UBound(dsgraf, 2)
                                    grafpopis = "chybná nebo chybějící definice grafu [?" & pomocny(1) & "?]"
                                    If dsgraf(0, ff) = pomocny(1) Then
                                        grafpopis = dsgraf(1, ff)
                                        Exit For
                                    End If
                                Next

                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & grafpopis

                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(3)


                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(2) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(4) & vbNewLine

                            ElseIf pomocny(0) = "STAT" Then
                                ' STAT rows list statistic characteristics with the same layout as
                                ' GRAF rows.
                                If articles = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Statistické charakteristiky</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH>Charakteristika<TH COLSPAN=""2"">Popis" & vbNewLine
                                    articles = True
                                End If


                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & pomocny(2)
                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]"
                                End If

                                htmlout = htmlout & "<TD COLSPAN=""2"">" & pomocny(3) & vbNewLine


                            ElseIf pomocny(0) = "STATCODE" Then
                                ' STATCODE rows resolve field 1 against the STAT descriptions.
                                ' They reuse the chart column headings and the grafpopis variable.
                                If mantabdef = False Then
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TD COLSPAN=""3""><B><BIG>Číselníky pro statistiku</BIG></B>" & vbNewLine
                                    htmlout = htmlout & "<TR style=""" & stylmatieorg & """><TH WIDTH=""150"">Graf<TH WIDTH=""150"">Položka<TH>Popis" & vbNewLine
                                    mantabdef = True
                                End If

                                For ff = 0 To UBound(dsstat, 2)
                                    grafpopis = "chybná nebo chybějící definice satistiky [?" & pomocny(1) & "?]"
                                    If dsstat(0, ff) = pomocny(1) Then
                                        grafpopis = dsstat(1, ff)
                                        Exit For
                                    End If
                                Next

                                htmlout = htmlout & "<TR style=""" & stylradek & """><TD>" & grafpopis

                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(1) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(3)


                                If vmFILTRTCS = True Then
                                    htmlout = htmlout & "<BR>[" & pomocny(2) & "]"
                                End If

                                htmlout = htmlout & "<TD>" & pomocny(4) & vbNewLine


                            End If
                        End If
                    End If
                End While
                ' Closing here lets the next section letter reopen the same file number from its
                ' first line.
                FileClose(1)


                ' Closes the outer grid or code-list table opened before the read, under the same
                ' letter conditions.
                If vmfilteredtabtype = "S" Or (vmfilteredtabtype = "D" And vmtabulka = "") Then
                    htmlout = htmlout & "</TABLE>" & vbNewLine
                ElseIf vmfilteredtabtype = "C" Then
                    htmlout = htmlout & "</TABLE>" & vbNewLine
                End If

                htmlout = htmlout & "<P>Přehled je generován dynamicky a obsahuje definice datového modelu uloženého v konfiguraci aplikace." & vbNewLine


                'specificke anotace, formatovani a legendy
                '
                'pro vypis tabulky
                If vmfs = True And (vmfilteredtabtype = "T" Or vmfilteredtabtype = "S" Or vmfilteredtabtype = "D") Then
                    htmlout = htmlout & "<BR>Rozlišení tabulek v aktuálním sestavení """ & uimode & """: " & vbNewLine

                    htmlout = htmlout & "<SPAN style=""" & stylmatiecode & """>&nbsp;vstupní (I)&nbsp;"
                    htmlout = htmlout & "</SPAN><SPAN style=""" & stylmatiebyvgy & """>&nbsp;vstupní/výstupní (I/O)&nbsp;</SPAN>"
                    htmlout = htmlout & "<SPAN style=""" & stylmatiebyv & """>&nbsp;výstupní (O)&nbsp;</SPAN>"

                    If vmPC = True Then
                        htmlout = htmlout & "<SPAN style=""" & stylmatiebyvgyo & """>&nbsp;referenční geografická data (G)&nbsp;</SPAN>"
                    End If

                    If vmVT = True Then
                        htmlout = htmlout & "<SPAN style=""" & stylkuda & """>&nbsp;nepoužívané (X)&nbsp;</SPAN>" & vbNewLine
                    End If

                    'legenda pro typy polozek
                    If vmfilteredtabtype = "T" Or vmfilteredtabtype = "D" Then
                        'filter sloupcu
                        htmlout = htmlout & "<BR>Rozlišení položek v aktuálním sestavení """ & uimode & """: " & vbNewLine
                        htmlout = htmlout & "<SPAN style=""" & stylmatiecode & """>&nbsp;vstupní pro výpočty (I)&nbsp;</SPAN>"
                        htmlout = htmlout & "<SPAN style=""" & stylmatiedef & """>&nbsp;vstupní pro výpočty s možným zápisem dat (V)&nbsp;</SPAN>"
                        htmlout = htmlout & "<SPAN style=""" & stylmatievyp & """>&nbsp;vstupní popisné (P)&nbsp;</SPAN>"
                        htmlout = htmlout & "<SPAN style=""" & stylmatiebyv & """>&nbsp;výstupní (O)&nbsp;</SPAN>"
                        If vmPC = True Then
                            htmlout = htmlout & "<SPAN style=""" & stylmatiebyvgyo & """>&nbsp;referenční geografická data (G)&nbsp;</SPAN>"
                        End If
                        htmlout = htmlout & "<SPAN style=""" & stylmatienepouz & """>&nbsp;nepoužívané (X)&nbsp;</SPAN>"

                        If vmfilteredtabtype = "T" Then

                            ' Each optional column gets a one-line explanation only when it is
                            ' actually shown.
                            If vmSS = True Then htmlout = htmlout & "<BR>Položka ""Povinné"": označení povinných vstupních data nezbytných pro provedení výpočtu" 'dostupnost
                            If vmFILTRR = True Then htmlout = htmlout & "<BR>Položka ""Klíč"": označení položek tvořících primární klíč tabulky" 'key
                            If vmSX = True Then htmlout = htmlout & "<BR>Položka ""Reference"": odkaz na nadřízenou tabulku ve formátu <I>""TABULKA.SLOUPEC""</I>" 'odkaz na nadrizenou tabulku
                            If vmFILTRLC = True Then htmlout = htmlout & "<BR>Položka ""Číselník"": odkaz na číselník"
                        End If

                    End If
                ElseIf vmfs = False And (vmfilteredtabtype = "T" Or vmfilteredtabtype = "S" Or vmfilteredtabtype = "D") And vmPC = True Then
                    htmlout = htmlout & "<BR>Označení vybraných typů tabulek : " & vbNewLine
                    htmlout = htmlout & "<SPAN style=""" & stylmatiebyvgyo & """>&nbsp;referenční geografická data (G)&nbsp;</SPAN>"
                End If

                ' Explains the assembly list under the rule in each overview card.
                If vmFILTRC = True And vmfilteredtabtype = "S" Then
                    htmlout = htmlout & "<BR>Údaj pod čarou obsahuje seznam sestavení, v nichž je tabulka využívána. "
                End If

            Next

        End If

        htmlout = htmlout & vbNewLine

        htmlout = htmlout & "</BODY></HTML>"

        'Pokud je form obsazeny objektem a existuje tak zobraz
        '
        If FrmViewHtml.Visible = False Then
            FrmViewHtml.Height = Screen.FromControl(FrmMain).WorkingArea.Height - 40
            FrmViewHtml.Width = FrmMain.Width
        End If
        ' Assigning DocumentText replaces the whole browser page with the new HTML.
        FrmViewHtml.WBrowser.DocumentText = htmlout

        FrmViewHtml.Cursor = Cursors.Default
        FrmViewHtml.Show()
        '

        Exit Sub
        '
ERRORHANDLE:

        FrmViewHtml.Cursor = Cursors.Default
        ' FileClose with no arguments closes every file opened with FileOpen. This releases number
        ' 1 or 2, whichever pass failed.
        FileClose()
        ' Reports the failure as a critical message titled with the main window text. No partial
        ' HTML is shown.
        zprava(FrmMain.Text, "Chyba při pokusu o zobrazení datového modelu/číselníků!", False, False, "CRITICAL")

    End Sub

End Module
