' Compares two exported data files for one table, the copy under cesta1 against the copy under
' cesta2. It writes the result to file number 1, either as a readable report ("STD") or as coded
' change lines ("RZ"). The table definition comes from the shared ulohasoubory array, which gives
' the file name, the column names and the primary key flags. A quick line-by-line pass first
' checks whether any difference exists; only then are both files loaded, sorted by key and matched
' record by record. In "RZ" mode the counts are also stored in the shared tabarr column given by
' tabarridx.
Option Strict Off
Option Explicit On

Partial Public Class FrmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Returns "OK" or "ERR", and every report line goes through PrintLine to file number 1, so
	''' that file must already be open before the call. rzhlavniulohaexrows lists exact "RZ" lines
	''' that must not be written again, and ignorovatsloupce lists column names whose differences
	''' are ignored.
	''' </summary>
	Private Function porovnatSoubory(ByVal cesta1 As String, ByVal cesta2 As String, ByVal tabulka As String, ByVal vypsatradky As Long, ByVal kontrolaobsahu As Boolean, ByVal typporovnani As String, ByVal tabarridx As Integer, ByVal uloha1 As String, ByVal uloha2 As String, ByVal rzhlavniulohaexrows As System.Array, ByVal ignorovatsloupce As System.Array) As String
		' Any runtime error jumps to err1, and the function then returns "ERR".
		On Error GoTo err1
		Dim klicsouborustr As Object
		Dim nazvysloupcu As Object
		Dim ocasloupcu As Object
		klicsouborustr = ""
		nazvysloupcu = ""
		ocasloupcu = ""
		Dim uloha1index As Object
		uloha1index = -1
		Dim strnazvysloupcuu1 As Object
		Dim strnazvysloupcuu2 As Object
		Dim myarr As Object
		Dim myarr2() As Object
		Dim row As Object
		Dim col As Object
		Dim poctenyprvek As Object
		Dim j As Object
		Dim pomarr() As Object
		Dim pomarr2() As Object
		Dim cpole1() As Object
		Dim radek As Object
		Dim sloupec As Object
		Dim klicidx As Object
		Dim exidx As Object
		Dim pocetvftab As Object
		Dim neaktualni1 As Object
		Dim neaktualni2 As Object
		
		pocetvftab = 0
		neaktualni1 = 0
		neaktualni2 = 0
		
		' ulohasoubory is read column by column: row 6 holds the table name, row 2 the file name,
		' rows 3 and 4 column name lists, row 5 a value copied to tabarr, and row 8 the key flags.
		For radek = 0 To UBound(ulohasoubory, 2)
			If ulohasoubory(6, radek) = tabulka Then
				uloha1index = radek
				'nacist definici klice z cfg souboru
				Dim prkey() As Object
				ReDim prkey(-1)
				Dim trimklicstr As Object
				' Each position flagged "Y" becomes a key column index, so "N;Y;N;Y" gives prkey
				' {1,3} and klicsouborustr "1;3". With no "Y", klicsouborustr stays empty.
				trimklicstr = Split(ulohasoubory(8, radek), ";")
				For row = 0 To UBound(trimklicstr) Step 1
					Select Case trimklicstr(row)
						Case "Y"
							'nacteni primarniho klice z cfg
							ReDim Preserve prkey(UBound(prkey) + 1)
							prkey(UBound(prkey)) = row
					End Select
				Next 
				klicsouborustr = Join(prkey, ";")
				
				'definovat pomocna pole
				Dim allcolumns As Object
				Dim altcolumns As Object
				' The key column names are taken from the row 4 list at the key indices, each
				' paired with "A", and both strings are passed to the sort call below.
				allcolumns = Split(ulohasoubory(4, radek), ";")
				ReDim pomarr(UBound(prkey))
				ReDim pomarr2(UBound(prkey))
				For j = 0 To UBound(prkey) Step 1
					pomarr(j) = allcolumns(prkey(j))
					pomarr2(j) = "A"
				Next 
				nazvysloupcu = Join(pomarr, ";")
				ocasloupcu = Join(pomarr2, ";")
				
				'nacist vsechny nazvy sloupcu v souboru a vymenit kompletni prvky pole
				altcolumns = Split(ulohasoubory(3, radek), ";")
				ReDim cpole1(UBound(altcolumns))
				For row = 0 To UBound(cpole1)
					cpole1(row) = False
					For col = 0 To UBound(ignorovatsloupce)
						If ignorovatsloupce(col) = altcolumns(row) Then
							cpole1(row) = True
						End If
					Next col
				Next row
				
				If typporovnani = "RZ" Then
					'ZMENA pole
					tabarr(1, tabarridx) = ulohasoubory(6, radek)
					tabarr(2, tabarridx) = ulohasoubory(5, radek)
				End If
				
				Exit For
			End If
		Next 
		
		' Reached when no row of ulohasoubory has this table name.
		If uloha1index = -1 Then GoTo err3
		
		Dim souborulohy1 As Object
		Dim souborulohy2 As Object
		Dim soubornalezen As Object
		souborulohy1 = cesta1 & "\" & ulohasoubory(2, uloha1index)
		souborulohy2 = cesta2 & "\" & ulohasoubory(2, uloha1index)
		
		'existuji soubory ulohy 1 a 2?
		If Not System.IO.File.Exists(CStr(souborulohy1)) Or Not System.IO.File.Exists(CStr(souborulohy2)) Then
			soubornalezen = False
		Else
			soubornalezen = True
		End If
		
		If typporovnani = "STD" Then
			PrintLine(1, "")
			PrintLine(1, "Tabulka: " & tabulka)
			PrintLine(1, "Soubor : " & ulohasoubory(2, uloha1index))
			
			If System.IO.File.Exists(CStr(souborulohy1)) Then
				PrintLine(1, "Úloha 1: OK")
			Else
				PrintLine(1, "Úloha 1: soubor neexistuje")
			End If
			
			If System.IO.File.Exists(CStr(souborulohy2)) Then
				PrintLine(1, "Úloha 2: OK")
			Else
				PrintLine(1, "Úloha 2: soubor neexistuje")
			End If
		End If
		
		If soubornalezen = False Then GoTo err5
		
		'pokud neni kontrolovan,
		'vratit ze funkce
		If kontrolaobsahu = False Then
			porovnatSoubory = "OK"
			Exit Function
		End If
		
		'maximální počet vypsaných řádků
		Dim maxpocetradku As Object
		Dim zadaneradky As Object
		Dim radekIn1 As Object
		Dim radekIn2 As Object
		Dim pole1 As Object
		Dim pole2 As Object
		Dim alm1 As Object
		Dim alm2 As Object
		Dim seznamzaznamutab As Object
		Dim seznamzaznamutab2 As Object
		Dim polezaznamu As Object
		Dim poleklice() As Object
		Dim klicovyzaznam As Object
		Dim strupd As Object
		Dim strdel As Object
		Dim nasiel As Object
		Dim neexistolohu1 As Object
		
		maxpocetradku = 0
		
		' -1 means there is no limit on printed rows; otherwise only the first vypsatradky
		' differences are printed, though all of them are still counted.
		zadaneradky = vypsatradky
		If Not IsNumeric(zadaneradky) Then
			zadaneradky = -1
		End If
		
		FileOpen(11, CStr(souborulohy1), OpenMode.Input)
		FileOpen(12, CStr(souborulohy2), OpenMode.Input)
		
		' The first line of each file is the column header, which is only echoed in the report and
		' never compared.
		radekIn1 = LineInput(11)
		radekIn2 = LineInput(12)
		
		maxpocetradku = 0
		alm1 = 0
		alm2 = 0
		
		radek = 0
		
		' This first pass reads the files line by line in step and counts records in alm1 and
		' alm2. A nonempty differing pair adds one, and each step where only one file has ended
		' adds one more, so files of 3 and 5 data lines add 2 even if the first 3 lines match.
		Do
			radek = radek + 1
			pole1 = ""
			pole2 = ""
			If Not EOF(11) Then
				pole1 = LineInput(11)
				alm1 = alm1 + 1
			End If
			If Not EOF(12) Then
				pole2 = LineInput(12)
				alm2 = alm2 + 1
			End If
			If pole1 <> "" And pole2 <> "" And pole1 <> pole2 Then
				maxpocetradku = maxpocetradku + 1
			End If
			If EOF(11) And EOF(12) Then Exit Do
			If EOF(11) <> EOF(12) Then maxpocetradku = maxpocetradku + 1
			' Refreshes the progress label only when radek/5000 is a whole number, that is on
			' every 5000th line.
			If (radek / 5000) = Math.Round(radek / 5000) Then Me.LblUkN.Text = "[1/2] " & radek
		Loop 
		
		If typporovnani = "STD" Then
			PrintLine(1, "Úloha 1: celkem záznamů " & alm1)
			PrintLine(1, "Úloha 2: celkem záznamů " & alm2)
			
			PrintLine(1, "Sloupce: úloha 1 " & odd & radekIn1)
			PrintLine(1, "Sloupce: úloha 2 " & odd & radekIn2)
		End If
		
		FileClose(11)
		FileClose(12)
		
		' The keyed comparison runs only when the first pass found a difference and a key is
		' defined; otherwise the first-pass maxpocetradku remains the difference count.
		If maxpocetradku > 0 And klicsouborustr <> "" Then
			maxpocetradku = 0
			'pokud není definovaný klíč, vrátit chybu
			If klicsouborustr = "" Then GoTo err4
			
			strnazvysloupcuu1 = DLLTOOLS.ClassIO.nacistSoubor(CStr(souborulohy1), ulohasoubory(3, uloha1index), ulohasoubory(4, uloha1index), CStr(odd), -1, Me.LblUkN)
			strnazvysloupcuu2 = DLLTOOLS.ClassIO.nacistSoubor(CStr(souborulohy2), ulohasoubory(3, uloha1index), ulohasoubory(4, uloha1index), CStr(odd), -1, Me.LblUkN)
			
			' Both arrays are indexed (column, row) and are sorted by the key columns, so matching
			' records come in the same order in both.
			strnazvysloupcuu1 = DLLTOOLS.ClassArrays.raditPole2d(strnazvysloupcuu1, klicsouborustr, nazvysloupcu, ocasloupcu, Me.LblUkN)
			strnazvysloupcuu2 = DLLTOOLS.ClassArrays.raditPole2d(strnazvysloupcuu2, klicsouborustr, nazvysloupcu, ocasloupcu, Me.LblUkN)
			
			' myarr2 has one slot per row of the second file, set to "OK" when that row matches a
			' key in the first file; rows left unmarked are reported afterwards as missing from
			' task 1.
			ReDim myarr2(UBound(strnazvysloupcuu2, 2))
			poctenyprvek = 0
			
			myarr = Split(klicsouborustr, ";")
			
			For radek = 0 To UBound(strnazvysloupcuu1, 2) Step 1
				' Because both arrays are sorted, the search in file 2 resumes at poctenyprvek,
				' the row after the last match, instead of at row 0. Math.Min keeps the start in
				' range: with rows 0 to 2 and a match at row 2, poctenyprvek is 3 and the next
				' search starts again at row 2.
				For row = Math.Min(poctenyprvek, UBound(strnazvysloupcuu2, 2)) To UBound(strnazvysloupcuu2, 2) Step 1
					nasiel = True
					For klicidx = 0 To UBound(myarr) Step 1
						' A key mismatch on any row but the last skips to the next row of file 2.
						' On the last row the loop falls through with nasiel False, and the record
						' counts as missing from file 2.
						If strnazvysloupcuu1(myarr(klicidx), radek) <> strnazvysloupcuu2(myarr(klicidx), row) Then
							nasiel = False
							If row < UBound(strnazvysloupcuu2, 2) Then
								GoTo nalezen
							End If
						End If
					Next 
					If nasiel = True Then myarr2(row) = "OK"
					
					If nasiel = True Then
						poctenyprvek = row + 1
						'ANO
						For sloupec = 0 To UBound(strnazvysloupcuu1, 1) Step 1
							' Widens cpole1 when the loaded data has more columns than the row 3
							' list, so the index below stays in range.
							If UBound(cpole1) < UBound(strnazvysloupcuu1, 1) Then ReDim Preserve cpole1(UBound(strnazvysloupcuu1, 1))
							' Only the first differing column that is not ignored counts, so one
							' changed record adds one to maxpocetradku and pocetvftab however many
							' columns differ.
							If (CStr(strnazvysloupcuu1(sloupec, radek)) <> CStr(strnazvysloupcuu2(sloupec, row))) And cpole1(sloupec) <> True Then
								maxpocetradku = maxpocetradku + 1
								pocetvftab = pocetvftab + 1
								If zadaneradky = -1 Or maxpocetradku <= zadaneradky Then
									seznamzaznamutab = ""
									For col = 0 To UBound(strnazvysloupcuu1) Step 1
										seznamzaznamutab = seznamzaznamutab & odd & strnazvysloupcuu1(col, radek)
									Next 
									seznamzaznamutab2 = ""
									For col = 0 To UBound(strnazvysloupcuu2) Step 1
										seznamzaznamutab2 = seznamzaznamutab2 & odd & strnazvysloupcuu2(col, row)
									Next 
									If typporovnani = "STD" Then
										PrintLine(1, Format(radek + 1, "0000000") & ": úloha 1 " & seznamzaznamutab)
										PrintLine(1, Format(radek + 1, "0000000") & ": úloha 2 " & seznamzaznamutab2)
									ElseIf typporovnani = "RZ" Then
										neexistolohu1 = False
										' Each "RZ" line starts with the task name and a code: 0
										' for the record from task 1, 1 for the changed record
										' from task 2, 2 for a key-only record missing from task
										' 2, and 3 for a record found only in task 2. The record
										' text begins with odd, so the fields follow the code
										' after a separator.
										strupd = uloha1 & odd & "0" & seznamzaznamutab
										strdel = uloha2 & odd & "1" & seznamzaznamutab2
										For exidx = 0 To UBound(rzhlavniulohaexrows) Step 1
											' A "0" line that is already in rzhlavniulohaexrows is
											' not written again, while the paired line is always
											' written.
											If strupd = rzhlavniulohaexrows(exidx) Then
												neexistolohu1 = True
												Exit For
											End If
										Next 
										If neexistolohu1 = False Then
											PrintLine(1, strupd)
										End If
										PrintLine(1, strdel)
									End If
								End If
								' After the difference is reported, the jump skips the remaining
								' columns and rows for this record of file 1.
								GoTo dalsi
							End If
						Next 
						' Reached when every column that is not ignored matches, so the record is
						' equal and nothing is printed.
						Exit For
					Else
						'NE
						maxpocetradku = maxpocetradku + 1
						neaktualni1 = neaktualni1 + 1
						If zadaneradky = -1 Or maxpocetradku <= zadaneradky Then
							seznamzaznamutab = ""
							For col = 0 To UBound(strnazvysloupcuu1) Step 1
								seznamzaznamutab = seznamzaznamutab & odd & strnazvysloupcuu1(col, radek)
							Next 
							If typporovnani = "STD" Then
								PrintLine(1, Format(radek + 1, "0000000") & ": úloha 1 " & seznamzaznamutab)
								PrintLine(1, Format(radek + 1, "0000000") & ": úloha 2 - záznam nenalezen")
							ElseIf typporovnani = "RZ" Then
								' Splitting text that starts with odd leaves an empty element 0,
								' hence the +1 offset. poleklice keeps only the key fields, so
								' with key "1;3" fields 1 and 3 are kept and every other position
								' joins as empty.
								polezaznamu = Split(seznamzaznamutab, odd)
								ReDim poleklice(UBound(polezaznamu))
								For col = 0 To UBound(myarr) Step 1
									poleklice(myarr(col) + 1) = polezaznamu(myarr(col) + 1)
								Next 
								klicovyzaznam = Join(poleklice, odd)
								
								neexistolohu1 = False
								' ZMENA 7.11.2005
								strupd = uloha1 & odd & "0" & seznamzaznamutab
								strdel = uloha2 & odd & "2" & klicovyzaznam
								
								For exidx = 0 To UBound(rzhlavniulohaexrows) Step 1
									If strupd = rzhlavniulohaexrows(exidx) Then
										neexistolohu1 = True
										Exit For
									End If
								Next 
								
								If neexistolohu1 = False Then
									PrintLine(1, strupd)
								End If
								PrintLine(1, strdel)
							End If
						End If
					End If
					' Ends the search for this record after it was reported as missing, so no
					' further rows of file 2 are tried.
					Exit For
nalezen: 
				Next 
dalsi: 
				If (radek / 1000) = Math.Round(radek / 1000) Then Me.LblUkN.Text = "[2/2] " & radek
			Next 
			
			
			' Rows of file 2 never marked "OK" had no key match in file 1.
			For radek = 0 To UBound(myarr2, 1) Step 1
				If myarr2(radek) <> "OK" Then
					neaktualni2 = neaktualni2 + 1
					
					seznamzaznamutab2 = ""
					For col = 0 To UBound(strnazvysloupcuu2) Step 1
						seznamzaznamutab2 = seznamzaznamutab2 & odd & strnazvysloupcuu2(col, radek)
					Next 
					
					If typporovnani = "STD" Then
						PrintLine(1, Format(radek + 1, "0000000") & ": úloha 1 - záznam nenalezen")
						PrintLine(1, Format(radek + 1, "0000000") & ": úloha 2 " & seznamzaznamutab2)
					ElseIf typporovnani = "RZ" Then
						PrintLine(1, uloha2 & odd & "3" & seznamzaznamutab2)
					End If
				End If
			Next 
		End If
		
		'vynulovat ukazatel za zleva dole
		Me.LblUkN.Text = ""
		If typporovnani = "STD" Then
			' The total adds the difference in record counts between the two files to
			' maxpocetradku.
			PrintLine(1, "Rozdíly: počet záznamů " & maxpocetradku + Math.Abs(alm1 - alm2) & " (z toho rozdílné existující záznamy: " & maxpocetradku & ")")
		ElseIf typporovnani = "RZ" Then
			'ZMENA pole
			If pocetvftab > 0 Or neaktualni2 > 0 Or neaktualni1 > 0 Then
				tabarr(3, tabarridx) = 1
			Else
				tabarr(3, tabarridx) = 0
			End If
			'vrátit graf hodnoty
			tabarr(4, tabarridx) = pocetvftab
			tabarr(5, tabarridx) = neaktualni2
			tabarr(6, tabarridx) = neaktualni1
		End If
		
		porovnatSoubory = "OK"
		Exit Function
' Every error exit clears the progress label, writes its reason only in "STD" mode, and returns
' "ERR".
err1: 
		Me.LblUkN.Text = ""
		If typporovnani = "STD" Then PrintLine(1, "Rozdíly: nebylo možné vyhledat (chyba během výpočtu)")
		porovnatSoubory = "ERR"
		Exit Function
err4: 
		Me.LblUkN.Text = ""
		If typporovnani = "STD" Then PrintLine(1, "Rozdíly: nebylo možné vyhledat (v konfiguraci programu nejsou definovány sloupce primárního klíče tabulky)")
		porovnatSoubory = "ERR"
		Exit Function
err3: 
		Me.LblUkN.Text = ""
		If typporovnani = "STD" Then PrintLine(1, "Rozdíly: nebylo možné vyhledat (v konfiguraci programu nebyla nalezena definice tabulky)")
		porovnatSoubory = "ERR"
		Exit Function
err5: 
		Me.LblUkN.Text = ""
		If typporovnani = "STD" Then PrintLine(1, "Rozdíly: nebylo možné vyhledat (nebyla nalezena tabulka pro porovnání dat)")
		porovnatSoubory = "ERR"
		Exit Function
	End Function
End Class
