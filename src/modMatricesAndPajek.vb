' Holds one shared integer link matrix with its labels, plus routines that operate on any square
' integer matrix passed in, indexed from 1 with row and column 0 unused. The shared matrix is
' built from the global link list, saved as tab-separated text, and can be cleared again. The
' other routines write a matrix to plain text, Pajek, link-structure, CSV and other formats, read
' Pajek files back, or reshape a matrix in place (squaring, clearing parts, finding 4-cycles). The
' XML routines collect URLs from `<link>` and `<citingURL>` tags in two passes: first into a
' trie-backed stack, then as indices into a matrix or link list. The link-list converters merge
' and renumber text link structure files into sparse Pajek `.net` files.
Option Strict Off
Option Explicit On

Imports System.IO

Module modMatricesAndPajek
	
	''' <summary>
	''' Value of `iCondense` in `SaveMatrixAsPajekFile` that drops every vertex with no nonzero
	''' entry in its row or column and renumbers the rest.
	''' </summary>
	Public Const PAJEK_MATRIX_CONDENSE As Short = 1
	''' <summary>
	''' Value of `iCondense` that writes an `*Arcs` list of nonzero cells instead of a full
	''' `*Matrix` block.
	''' </summary>
	Public Const PAJEK_MATRIX_SPARSE As Short = 2
	Public Const PAJEK_SAVE_LABELS As Short = 1
	Public Const LINK_MATRIX As Short = 1
	
	
	''' <summary>
	''' Indexed 1 to `igLinkMatrixDim`; only filled when `LoadLinkMatrixFromLinkList` is called with
	''' labels requested.
	''' </summary>
	Public sgLinkMatrixLabels() As String 'the labels_row or column
	Public igLinkMatrixLabelsLessPtr() As Integer 'the smaller or equal siblings
	Public igLinkMatrixLabelsMorePtr() As Integer 'the larger siblings
	''' <summary>
	''' Used as a flag; whenever it is nonzero, the two pointer arrays above are erased and it is
	''' reset before the matrix is rebuilt or cleared.
	''' </summary>
	Public igLinkMatrixLabelsTrieExists As Integer 'does there exist a trie structure describing the labels.
	
	''' <summary>
	''' Sized (`igLinkMatrixDim`, `igLinkMatrixDim`), so valid cells run from 1 to `igLinkMatrixDim`
	''' in each direction and index 0 is left unused.
	''' </summary>
	Public igLinkMatrix(,) As Integer 'holds counts of links between each cross-associated pair
	Public igLinkMatrixDim As Integer
	Public sgLinkMatrixName As String 'equals name of things being cross-associated or the name of a network
	
	
	''' <summary>
	''' Rebuilds the shared matrix from the global link list: each link's source and target index
	''' select a cell, which receives that link's count or 1. A pair listed twice keeps the value of
	''' its later entry, since cells are assigned rather than added to.
	''' </summary>
	Public Sub LoadLinkMatrixFromLinkList(ByRef bWithLabels As Boolean)
		Dim i As Integer
		
		sgLinkMatrixName = sgLinkListName
		
		' Any trie over the previous labels no longer matches the new label set, so its pointer
		' arrays are dropped first.
		If igLinkMatrixLabelsTrieExists Then
			Erase igLinkMatrixLabelsLessPtr
			Erase igLinkMatrixLabelsMorePtr
			igLinkMatrixLabelsTrieExists = False
		End If
		igLinkMatrixDim = igLinkListLabelCount
		' `ReDim` without `Preserve` starts every cell at 0, so only pairs that appear in the link
		' list end up nonzero.
		ReDim igLinkMatrix(igLinkMatrixDim, igLinkMatrixDim)
		
		If igLinkListCountsUsed Then
			For i = 1 To igLinkListLinkCount
				igLinkMatrix(igLinkListSource(i), igLinkListTarget(i)) = igLinkListCount(i)
			Next 
		Else
			For i = 1 To igLinkListLinkCount
				igLinkMatrix(igLinkListSource(i), igLinkListTarget(i)) = 1
			Next 
		End If
		
		' Without labels, `sgLinkMatrixLabels` keeps whatever it held before, which may not match
		' the new dimension.
		If bWithLabels Then
			ReDim sgLinkMatrixLabels(igLinkMatrixDim)
			For i = 1 To igLinkMatrixDim
				sgLinkMatrixLabels(i) = sgLinkListLabels(i)
			Next 
		End If
	End Sub
	
	''' <summary>
	''' Returns all shared link-matrix state to empty, including the trie flag, so a later load
	''' starts from nothing.
	''' </summary>
	Public Sub EraseCurrentLinkMatrix()
		If igLinkMatrixLabelsTrieExists Then
			Erase igLinkMatrixLabelsLessPtr
			Erase igLinkMatrixLabelsMorePtr
			igLinkMatrixLabelsTrieExists = False
		End If
		Erase sgLinkMatrixLabels
		Erase igLinkMatrix
		igLinkMatrixDim = 0
		sgLinkMatrixName = ""
	End Sub
	
	''' <summary>
	''' Writes the shared matrix to "&lt;name&gt;.linkmatrix.txt", one row per line with
	''' tab-separated cells, and optionally the labels one per line. Any answer other than Yes to
	''' the overwrite prompt, including Cancel, leaves both files untouched.
	''' </summary>
	Public Sub SaveCurrentLinkMatrix(Optional ByRef iSaveLabels As Integer = 0)
		Dim i, j As Integer
		Dim sf As String
		Dim sw As StreamWriter
		
		sf = sgLinkMatrixName & ".linkmatrix.txt"
		If File.Exists(sf) Then
			If MsgBox(sf & " already exists! Do you wish to overwrite?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
				Exit Sub
			End If
		End If
		sw = New StreamWriter(sf, False)
		For i = 1 To igLinkMatrixDim
			' The first cell is written without a separator and each later one is prefixed by a
			' tab, so lines carry no leading or trailing tab.
			sw.Write(Format(igLinkMatrix(i, 1)))
			For j = 2 To igLinkMatrixDim
				sw.Write(Chr(9) & Format(igLinkMatrix(i, j)))
			Next 
			sw.WriteLine()
		Next 
		sw.Close()
		' The labels file is written without an overwrite prompt and reads `sgLinkMatrixLabels`,
		' so labels must have been loaded alongside the matrix.
		If iSaveLabels = PAJEK_SAVE_LABELS Then 
			sf = sgLinkMatrixName & ".col labels.txt"
			sw = New StreamWriter(sf, False)
			For i = 1 To igLinkMatrixDim
				sw.WriteLine(sgLinkMatrixLabels(i))
			Next 
			sw.Close()
		End If
	End Sub
	
	''' <summary>
	''' Each line is the 1-based index, a tab, then the label, e.g. "3&lt;tab&gt;abc" for the third
	''' label.
	''' </summary>
	Public Sub SaveKeyAsSeparateFile(ByRef sFileName As String, ByRef sLabels() As String, ByRef iDimensions As Integer) 'Saves labels in a 2nd column of a tab-separated file, useful for saving label info.
		Dim i As Integer
		Dim sw As StreamWriter
		
		sw = New StreamWriter(sFileName, False)
		For i = 1 To iDimensions
			sw.WriteLine(Format(i) & Chr(9) & sLabels(i))
		Next 
		sw.Close()
	End Sub
	
	''' <summary>
	''' Same layout as `SaveCurrentLinkMatrix` but for any matrix and file name, with no overwrite
	''' prompt.
	''' </summary>
	Public Sub SaveMatrixAsPlainTextFile(ByRef sFileName As String, ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer) 'Simplest and most common form of matrix
		Dim i, j As Integer
		Dim sw As StreamWriter
		
		sw = New StreamWriter(sFileName, False)
		For i = 1 To iDimensions
			sw.Write(Format(iMatrix(i, 1)))
			For j = 2 To iDimensions
				sw.Write(Chr(9) & Format(iMatrix(i, j)))
			Next 
			sw.WriteLine()
		Next 
		sw.Close()
	End Sub
	
	''' <summary>
	''' `aTempPos` maps each original index to its vertex number in the output, with 0 meaning the
	''' vertex is left out. Vertex lines are written as `Str(n)` plus the quoted label, giving a
	''' leading space (e.g. ` 2 "abc"`), which `LoadMatrixFromPajekFile` expects.
	''' </summary>
	Public Sub SaveMatrixAsPajekFile(ByRef sFileName As String, ByRef sLabels() As String, ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer, Optional ByRef iCondense As Integer = 0)
		Dim i, j, TempMinPos, Sent, NewDimensions As Integer
		Dim aTempPos() As Integer
		Dim sw As StreamWriter
		
		
		ReDim aTempPos(iDimensions)
		
		If iCondense = PAJEK_MATRIX_CONDENSE Then
			' A vertex is kept if it has any nonzero entry in its row or its column; e.g. with 4
			' vertices and only cell (1,3) nonzero, vertices 1 and 3 are marked.
			For i = 1 To iDimensions
				For j = 1 To iDimensions
					If iMatrix(i, j) Then
						aTempPos(i) = 1
						aTempPos(j) = 1
					End If
				Next 
			Next 
			TempMinPos = 0
			' Renumbers kept vertices consecutively; continuing the example, `aTempPos` becomes
			' 1,0,2,0 and `NewDimensions` is 2.
			For i = 1 To iDimensions
				If aTempPos(i) Then
					TempMinPos = TempMinPos + 1
					aTempPos(i) = TempMinPos
					NewDimensions = NewDimensions + 1
				End If
			Next 
		Else
			For i = 1 To iDimensions
				aTempPos(i) = i
			Next 
			NewDimensions = iDimensions
		End If
		
		' A sparse output name ending ".mat" has its last three characters replaced, so "x.mat"
		' becomes "x.net"; any other name gets ".net" appended.
		If iCondense = PAJEK_MATRIX_SPARSE Then 
			If Right(sFileName, 4) = ".mat" Then
				sw = New StreamWriter(Mid(sFileName, 1, Len(sFileName) - 3) & "net", False)
			Else
				sw = New StreamWriter(sFileName & ".net", False)
			End If
		Else
			sw = New StreamWriter(sFileName, False)
		End If
		sw.WriteLine("*Vertices" & Str(NewDimensions))
		
		For i = 1 To iDimensions
			If aTempPos(i) > 0 Then
				sw.WriteLine(Str(aTempPos(i)) & " """ & sLabels(i) & """")
			End If
		Next 
		' Sparse mode never condenses, so `aTempPos(i)` equals `i` here and writing original
		' indices on arc lines agrees with the vertex numbering. Only cells greater than 0 become
		' arcs, each as " i j value".
		If iCondense = PAJEK_MATRIX_SPARSE Then 
			sw.WriteLine("*Arcs")
			For i = 1 To iDimensions
				If aTempPos(i) > 0 Then
					For j = 1 To iDimensions
						If aTempPos(j) > 0 Then
							If iMatrix(i, j) > 0 Then sw.WriteLine(Str(i) & Str(j) & Str(iMatrix(i, j)))
						End If
					Next 
				End If
			Next 
		Else
			sw.WriteLine("*Matrix")
			For i = 1 To iDimensions
				' Rows and columns of dropped vertices are skipped, so the matrix block is
				' `NewDimensions` square with tab-separated cells.
				If aTempPos(i) > 0 Then
					Sent = 0
					For j = 1 To iDimensions
						If aTempPos(j) > 0 Then
							If Sent Then
								sw.Write(Chr(9) & Format(iMatrix(i, j)))
							Else
								sw.Write(Format(iMatrix(i, j)))
								Sent = True
							End If
						End If
					Next 
					sw.WriteLine()
				End If
			Next 
		End If
		sw.Close()
	End Sub
	
	
	''' <summary>
	''' Replaces the matrix with its square (power 2) or fourth power (power 4, computed as the
	''' square of the square). Only products of two positive entries are summed, so zero and
	''' negative cells add nothing. For power below 2 or any other value the matrix is left
	''' unchanged. E.g. with cells (1,2)=2 and (2,3)=3, the square has (1,3)=6.
	''' </summary>
	Public Sub MatrixPower(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer, ByRef iPower As Integer)
		Dim i, j, k, Temp As Integer
		Dim NewMatrix(,) As Integer
		
		If iPower < 2 Then Exit Sub
		ReDim NewMatrix(iDimensions, iDimensions)
		For i = 1 To iDimensions
			For j = 1 To iDimensions
				Temp = 0
				For k = 1 To iDimensions
					' Products accumulate in `Integer`, so large counts or high powers of dense
					' matrices can exceed its range.
					If iMatrix(i, k) > 0 Then
						If iMatrix(k, j) > 0 Then Temp = Temp + iMatrix(i, k) * iMatrix(k, j)
					End If
				Next 
				NewMatrix(i, j) = Temp
			Next 
		Next 
		' The product must be held in `NewMatrix` and copied back only at the end, because every
		' product cell reads the whole unmodified row and column.
		If iPower = 2 Then
			For i = 1 To iDimensions
				For j = 1 To iDimensions
					For k = 1 To iDimensions
						iMatrix(i, j) = NewMatrix(i, j)
					Next 
				Next 
			Next 
		ElseIf iPower = 4 Then 
			For i = 1 To iDimensions
				For j = 1 To iDimensions
					Temp = 0
					For k = 1 To iDimensions
						If NewMatrix(i, k) > 0 Then
							If NewMatrix(k, j) > 0 Then Temp = Temp + NewMatrix(i, k) * NewMatrix(k, j)
						End If
					Next 
					iMatrix(i, j) = Temp
				Next 
			Next 
		Else
			MsgBox("This power not done yet, only 2 and 4 are finished!!")
			ReDim NewMatrix(iDimensions, iDimensions)
		End If
	End Sub
	
	''' <summary>
	''' Clears self-links; all off-diagonal cells are left as they are.
	''' </summary>
	Public Sub SetMatrixDiagonalToZero(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i As Integer
		For i = 1 To iDimensions
			iMatrix(i, i) = 0
		Next 
	End Sub
	
	''' <summary>
	''' Keeps a pair of cells only if both directions are nonzero; e.g. (1,2)=3 with (2,1)=0 clears
	''' both, while (1,2)=3 with (2,1)=1 keeps both. Diagonal cells are never visited.
	''' </summary>
	Public Sub RemoveNonSymmetricPartsOfMatrix(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i, j As Integer
		
		For i = 1 To iDimensions
			For j = i + 1 To iDimensions
				If iMatrix(i, j) = 0 Then
					iMatrix(j, i) = 0
				ElseIf iMatrix(j, i) = 0 Then 
					iMatrix(i, j) = 0
				End If
			Next 
		Next 
	End Sub
	
	''' <summary>
	''' The opposite of the routine above: pairs where both directions are nonzero are both cleared,
	''' leaving only one-way links. The diagonal is untouched.
	''' </summary>
	Public Sub RemoveSymmetricPartsOfMatrix(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i, j As Integer
		
		For i = 1 To iDimensions
			For j = i + 1 To iDimensions
				If iMatrix(i, j) Then
					If iMatrix(j, i) Then
						iMatrix(i, j) = 0
						iMatrix(j, i) = 0
					End If
				End If
			Next 
		Next 
	End Sub
	
	
	''' <summary>
	''' Clearing row and column j touches only one diagonal cell, (j,j), so each later diagonal test
	''' still reads its original value and the result does not depend on loop order.
	''' </summary>
	Public Sub SetRowsAndColumnsToZeroWheneverDiagonalIsNonzero(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i, j As Integer
		For j = 1 To iDimensions
			If iMatrix(j, j) Then
				For i = 1 To iDimensions
					iMatrix(i, j) = 0
					iMatrix(j, i) = 0
				Next 
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Same sweep as above with the test reversed: a vertex survives only if its own diagonal cell
	''' is nonzero.
	''' </summary>
	Public Sub SetRowsAndColumnsToZeroWheneverDiagonalIsZero(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i, j As Integer
		For j = 1 To iDimensions
			If iMatrix(j, j) = 0 Then
				For i = 1 To iDimensions
					iMatrix(i, j) = 0
					iMatrix(j, i) = 0
				Next 
			End If
		Next 
	End Sub
	
	''' <summary>
	''' Clears every cell with row greater than column, leaving the diagonal and upper triangle.
	''' </summary>
	Public Sub SetBelowDiagonalToZero(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim i, j As Integer
		For i = 1 To iDimensions
			For j = i + 1 To iDimensions
				iMatrix(j, i) = 0
			Next 
		Next 
	End Sub
	
	''' <summary>
	''' Keeps one-way links without self-links, takes the fourth power, and then keeps only vertices
	''' whose diagonal in that power is nonzero, i.e. vertices lying on a closed walk of four
	''' one-way steps. Pass a nonzero `iAlreadyDoneFirstTwoSteps` when the matrix has already had
	''' mutual pairs and diagonal removed.
	''' </summary>
	Public Sub CreateEscherMatrix(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer, Optional ByRef iAlreadyDoneFirstTwoSteps As Integer = 0)
		If iAlreadyDoneFirstTwoSteps = 0 Then
			Call RemoveSymmetricPartsOfMatrix(iMatrix, iDimensions) 'Step 3
			Call SetMatrixDiagonalToZero(iMatrix, iDimensions) 'Step 4
		End If
		Call MatrixPower(iMatrix, iDimensions, 4) 'Step 5
		Call SetRowsAndColumnsToZeroWheneverDiagonalIsZero(iMatrix, iDimensions) 'Step 6
	End Sub
	
	
	''' <summary>
	''' For each source row, every target label is written first as a tab-prefixed line, then the
	''' source line "label&lt;tab&gt;1". A row with no nonzero cells writes nothing, so the file
	''' only lists pages with outgoing links. `ConvertLinkListToSparsePajekMatrix` reads exactly
	''' this order.
	''' </summary>
	Public Sub SaveMatrixAsLinkStructureFile(ByRef sFileName As String, ByRef sLabels() As String, ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer) 'Writes the matrix to a text link structure file: the targets of each page, followed by the page itself if it has any links.
		Dim i, j, k As Integer
		Dim sw As StreamWriter
		
		sw = New StreamWriter(sFileName, False)
		For i = 1 To iDimensions
			k = 0
			For j = 1 To iDimensions
				If iMatrix(i, j) Then
					' `k` is only a flag; assigning `True` to an `Integer` stores -1, which is
					' nonzero.
					k = True
					sw.WriteLine(Chr(9) & sLabels(j))
				End If
			Next 
			If k Then sw.WriteLine(sLabels(i) & Chr(9) & "1")
		Next 
		sw.Close()
	End Sub
	
	''' <summary>
	''' Builds a compact adjacency list: the targets of row i are `iArrows(iArrowStarts(i))` to
	''' `iArrows(iArrowEnds(i))`. A row with no links gets a start one past its end, so loops over
	''' it run zero times. E.g. with cells (1,2) and (2,1) set, the starts are 1,2, the ends are 1,2
	''' and the arrows are 2,1.
	''' </summary>
	Public Sub ConvertMatrixToLinkList(ByRef iMatrix(,) As Integer, ByRef iArrowStarts() As Integer, ByRef iArrowEnds() As Integer, ByRef iArrows() As Integer, ByRef iDimensions As Integer)
		Dim AllArrowsNum As Integer
		Dim j, n, i As Integer
		For i = 1 To iDimensions
			For j = 1 To iDimensions
				' This first pass only counts nonzero cells so that `iArrows` can be sized once
				' before it is filled.
				If iMatrix(i, j) Then AllArrowsNum = AllArrowsNum + 1
			Next 
		Next 
		ReDim iArrows(AllArrowsNum)
		ReDim iArrowStarts(iDimensions)
		ReDim iArrowEnds(iDimensions)
		For i = 1 To iDimensions
			iArrowStarts(i) = n + 1
			For j = 1 To iDimensions
				If iMatrix(i, j) Then
					n = n + 1
					iArrows(n) = j
				End If
			Next 
			iArrowEnds(i) = n
		Next 
	End Sub
	''' <summary>
	''' Builds the adjacency list from the matrix and then runs `SymmetricEscher`, which needs the
	''' list and the matrix to describe the same links.
	''' </summary>
	Public Sub SymmetricEscherWithSquareMatrixInput(ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
		Dim iArrowStarts() As Integer
		Dim iArrowEnds() As Integer
		Dim iArrows() As Integer
		Call ConvertMatrixToLinkList(iMatrix, iArrowStarts, iArrowEnds, iArrows, iDimensions)
		Call SymmetricEscher(iMatrix, iArrowStarts, iArrowEnds, iArrows, iDimensions)
		Erase iArrowStarts
		Erase iArrowEnds
		Erase iArrows
	End Sub
	''' <summary>
	''' Finds directed 4-cycles X→Y→N→M→X in which Y is greater than X, N differs from X, and M
	''' differs from X and Y. Every arc on such a cycle is marked by making its cell negative; the
	''' final pass then clears unmarked arcs and restores the marked ones to their absolute value.
	''' The matrix ends with only arcs that lie on at least one such cycle.
	''' </summary>
	Public Sub SymmetricEscher(ByRef iMatrix(,) As Integer, ByRef iArrowStarts() As Integer, ByRef iArrowEnds() As Integer, ByRef iArrows() As Integer, ByRef iDimensions As Integer)
		Dim i, ai, bi As Integer
		Dim j, aj, bj As Integer
		Dim ak, bk As Integer
		Dim glueingX_i, glueingY_i, ny_i, N_iX, nmidX_i, m_iX, mmidX_i, m_iY, mmidY_i As Integer
		'''''Finds glueing X and glueing Y s.t. X->Y and Y->X present
		For glueingX_i = 1 To iDimensions
			aj = iArrowStarts(glueingX_i)
			bj = iArrowEnds(glueingX_i)
			For ny_i = aj To bj
				glueingY_i = iArrows(ny_i)
				' Requiring Y > X means each pair (X,Y) is used only once as the starting arc, in
				' the order X is scanned.
				If glueingY_i > glueingX_i Then
					ak = iArrowStarts(glueingY_i)
					bk = iArrowEnds(glueingY_i)
					For N_iX = ak To bk
						nmidX_i = iArrows(N_iX)
						If nmidX_i <> glueingX_i Then
							ai = iArrowStarts(nmidX_i)
							bi = iArrowEnds(nmidX_i)
							For m_iX = ai To bi
								mmidX_i = iArrows(m_iX)
								' Excluding X and Y here, together with N ≠ X above, keeps the
								' four vertices of the cycle distinct except that Y = M is already
								' ruled out and N = Y cannot occur without a self-link.
								If (mmidX_i <> glueingX_i) And (mmidX_i <> glueingY_i) Then
									'''''Now at Step 2: search for a triangle
									For m_iY = iArrowStarts(mmidX_i) To iArrowEnds(mmidX_i)
										mmidY_i = iArrows(m_iY)
										If mmidY_i = glueingX_i Then
											'''''Now at Step 3: create the label -a which tells
											'''smaller one should be glued to larger one
											If iMatrix(glueingX_i, glueingY_i) = 0 Then
												MsgBox("Error!")
											Else
												' `-Math.Abs` makes marking repeatable: an arc on
												' several cycles stays negative instead of flipping
												' sign back.
												iMatrix(glueingX_i, glueingY_i) = -Math.Abs(iMatrix(glueingX_i, glueingY_i))
											End If
											If iMatrix(glueingY_i, nmidX_i) = 0 Then
												MsgBox("Error!")
											Else
												iMatrix(glueingY_i, nmidX_i) = -Math.Abs(iMatrix(glueingY_i, nmidX_i))
											End If
											If iMatrix(nmidX_i, mmidX_i) = 0 Then
												MsgBox("Error!")
											Else
												iMatrix(nmidX_i, mmidX_i) = -Math.Abs(iMatrix(nmidX_i, mmidX_i))
											End If
											If iMatrix(mmidX_i, glueingX_i) = 0 Then
												MsgBox("Error!")
											Else
												iMatrix(mmidX_i, glueingX_i) = -Math.Abs(iMatrix(mmidX_i, glueingX_i))
											End If
										End If
									Next 
								End If
							Next 
						End If
					Next 
				End If
			Next 
		Next 
		'Keep only the labelled entries, made positive again
		For i = 1 To iDimensions
			' Positive cells were never part of a found cycle and are cleared; negative ones are
			' marked arcs and get their original magnitude back.
			For j = 1 To iDimensions
				If iMatrix(i, j) Then
					If iMatrix(i, j) > 0 Then
						iMatrix(i, j) = 0
					Else
						iMatrix(i, j) = -iMatrix(i, j)
					End If
				End If
			Next 
		Next 
	End Sub
	
	
	''' <summary>
	''' First pass over one XML file, read line by line: the URL between `&lt;link&gt;` and
	''' `&lt;/link&gt;`, and the one between `&lt;citingURL&gt;` and `&lt;/citingURL&gt;`, is each
	''' looked up or added in the trie-backed stack. Only the first occurrence of each tag on a line
	''' is read, and both tags on the same line are handled, link first.
	''' </summary>
	Public Sub ReadXMLFileAndAddURLsToStack(ByRef sFileName As String, ByRef sStack() As String, ByRef iStackLessPtr() As Integer, ByRef iStackMorePtr() As Integer, ByRef iLastRow As Integer, ByRef iMaxRows As Integer, ByRef iDuplicateCount As Integer, ByRef iCitingURLCount As Integer, ByRef iLinkCount As Integer, ByRef iJustUseHttp As Integer, ByRef iRemoveInitialText As Integer)
		Dim iStartLink, iEndLink, iStartCitingURL, iEndCitingURL As Integer
		Dim sr As StreamReader
		Dim s As String
		Dim sURL As String
		
		sr = New StreamReader(sFileName)
		s = sr.ReadLine
		Do While Not s Is Nothing
			iStartLink = InStr(s, "<link>", CompareMethod.Binary)
			If iStartLink > 0 Then
				iEndLink = InStr(s, "</link>", CompareMethod.Binary)
				If iEndLink > 0 Then
					iLinkCount = iLinkCount + 1
					' Offset 6 is the length of "<link>"; e.g. in "<link>abc</link>" the start is
					' 1, the end is 10 and the extracted text is the 3 characters "abc".
					sURL = Mid(s, iStartLink + 6, iEndLink - iStartLink - 6)
					If iJustUseHttp Then
						If InStr(sURL, "http://", CompareMethod.Binary) <> 1 Then sURL = ""
					End If
					
					If iRemoveInitialText Then
						If InStr(sURL, "http://www.", CompareMethod.Binary) = 1 Then
							sURL = Mid(sURL, 11)
						ElseIf InStr(sURL, "http://", CompareMethod.Binary) = 1 Then 
							sURL = Mid(sURL, 8)
						End If
					End If
					
					If sURL <> "" Then
						' `iLastRow` is read before the call, so a returned position at or below
						' the old last row is counted as a duplicate; anything beyond it is taken
						' as newly added.
						If iLastRow >= Trie.i_GetTriePositionForString(sURL, sStack, iStackLessPtr, iStackMorePtr, iLastRow, True) Then
							iDuplicateCount = iDuplicateCount + 1
						Else
							' Capacity doubles as soon as the next free row would reach
							' `iMaxRows`, and `ReDim Preserve` keeps the strings and trie pointers
							' already stored.
							If iLastRow + 1 = iMaxRows Then
								iMaxRows = iMaxRows * 2
								ReDim Preserve sStack(iMaxRows)
								ReDim Preserve iStackLessPtr(iMaxRows)
								ReDim Preserve iStackMorePtr(iMaxRows)
							End If
						End If
					End If
				Else
					MsgBox("Error! <link> but no </link> at line:" & s & vbCrLf & "after" & Str(iLastRow) & " URLs")
				End If
			End If
			iStartCitingURL = InStr(s, "<citingURL>", CompareMethod.Binary)
			If iStartCitingURL > 0 Then
				iEndCitingURL = InStr(s, "</citingURL>", CompareMethod.Binary)
				If iEndCitingURL > 0 Then
					iCitingURLCount = iCitingURLCount + 1
					' Offset 11 is the length of "<citingURL>"; the rest of this block mirrors the
					' `<link>` handling, including duplicate counting and growth.
					sURL = Mid(s, iStartCitingURL + 11, iEndCitingURL - iStartCitingURL - 11)
					If iJustUseHttp Then
						If InStr(sURL, "http://", CompareMethod.Binary) <> 1 Then sURL = ""
					End If
					
					If iRemoveInitialText Then
						If InStr(sURL, "http://www.", CompareMethod.Binary) = 1 Then
							sURL = Mid(sURL, 11)
						ElseIf InStr(sURL, "http://", CompareMethod.Binary) = 1 Then 
							sURL = Mid(sURL, 8)
						End If
					End If
					
					If sURL <> "" Then
						If iLastRow >= Trie.i_GetTriePositionForString(sURL, sStack, iStackLessPtr, iStackMorePtr, iLastRow, True) Then
							iDuplicateCount = iDuplicateCount + 1
						Else
							If iLastRow + 1 = iMaxRows Then
								iMaxRows = iMaxRows * 2
								ReDim Preserve sStack(iMaxRows)
								ReDim Preserve iStackLessPtr(iMaxRows)
								ReDim Preserve iStackMorePtr(iMaxRows)
							End If
						End If
					End If
				Else
					MsgBox("Error! <citingURL> but no </citingURL> at line:" & s & vbCrLf & "after" & Str(iLastRow) & " URLs")
				End If
			End If
			s = sr.ReadLine
		Loop 
		sr.Close()
	End Sub
	
	''' <summary>
	''' Second pass over a file already collected: each URL is matched by a linear search in
	''' `sLabels(1..iLastRow)` and converted to its index. A link is recorded as (link index, citing
	''' index), either by adding 1 to the shared matrix cell when `iDataStructure` is `LINK_MATRIX`
	''' or by appending to the global link list.
	''' </summary>
	Public Sub IndexXMLFileAgainstStack(ByRef sFileName As String, ByRef iDataStructure As Integer, ByRef sLabels() As String, ByRef iLastRow As Integer, ByRef iJustUseHttp As Integer, ByRef iRemoveInitialText As Integer)
		' `ICitingURL` keeps its value from line to line, so each `<link>` is paired with the most
		' recent `<citingURL>` seen earlier in the file. On a line holding both tags, the link is
		' paired with the previous citing URL, because links are handled first.
		Dim iStartLink, iEndLink, iStartCitingURL, iEndCitingURL, iLink, ICitingURL, i As Integer
		Dim sr As StreamReader
		Dim s As String
		Dim sURL As String
		
		sr = New StreamReader(sFileName)
		s = sr.ReadLine
		Do While Not s Is Nothing
			iStartLink = InStr(s, "<link>", CompareMethod.Binary)
			If iStartLink > 0 Then
				iEndLink = InStr(s, "</link>", CompareMethod.Binary)
				If iEndLink > 0 Then
					sURL = Mid(s, iStartLink + 6, iEndLink - iStartLink - 6)
					If iJustUseHttp Then
						If InStr(sURL, "http://", CompareMethod.Binary) <> 1 Then sURL = ""
					End If
					
					If iRemoveInitialText Then
						If InStr(sURL, "http://www.", CompareMethod.Binary) = 1 Then
							sURL = Mid(sURL, 11)
						ElseIf InStr(sURL, "http://", CompareMethod.Binary) = 1 Then 
							sURL = Mid(sURL, 8)
						End If
					End If
					
					If sURL <> "" Then
						iLink = 0
						For i = 1 To iLastRow
							' The comparison is exact and case-sensitive, so the same filtering
							' and prefix removal as in the first pass is needed for every URL to
							' be found.
							If sURL = sLabels(i) Then
								iLink = i
								If iDataStructure = LINK_MATRIX Then
									igLinkMatrix(iLink, ICitingURL) = igLinkMatrix(iLink, ICitingURL) + 1
								Else
									' The global link-list arrays are written without resizing
									' here, so they must already be large enough for every link in
									' the file.
									igLinkListLinkCount = igLinkListLinkCount + 1
									igLinkListSource(igLinkListLinkCount) = iLink
									igLinkListTarget(igLinkListLinkCount) = ICitingURL
								End If
								Exit For
							End If
						Next 
						If iLink = 0 Then MsgBox("Indexing error, cant find URL: " & sURL)
					End If
				Else
					MsgBox("Error! <link> but no </link> at line:" & s & vbCrLf & "after" & Str(iLastRow) & " URLs")
				End If
			End If
			iStartCitingURL = InStr(s, "<citingURL>", CompareMethod.Binary)
			If iStartCitingURL > 0 Then
				iEndCitingURL = InStr(s, "</citingURL>", CompareMethod.Binary)
				If iEndCitingURL > 0 Then
					sURL = Mid(s, iStartCitingURL + 11, iEndCitingURL - iStartCitingURL - 11)
					If iJustUseHttp Then
						If InStr(sURL, "http://", CompareMethod.Binary) <> 1 Then sURL = ""
					End If
					
					If iRemoveInitialText Then
						If InStr(sURL, "http://www.", CompareMethod.Binary) = 1 Then
							sURL = Mid(sURL, 11)
						ElseIf InStr(sURL, "http://", CompareMethod.Binary) = 1 Then 
							sURL = Mid(sURL, 8)
						End If
					End If
					
					' A citing URL that is not found sets `ICitingURL` to 0, and the following
					' links are then recorded against index 0.
					If sURL <> "" Then
						ICitingURL = 0
						For i = 1 To iLastRow
							If sURL = sLabels(i) Then
								ICitingURL = i
								Exit For
							End If
						Next 
						If ICitingURL = 0 Then MsgBox("Indexing error, cant find URL: " & sURL)
					End If
				Else
					MsgBox("Error! <citingURL> but no </citingURL> at line:" & s & vbCrLf & "after" & Str(iLastRow) & " URLs")
				End If
			End If
			s = sr.ReadLine
		Loop 
		sr.Close()
	End Sub
	''' <summary>
	''' Walks `sRootPath` depth-first: every "*.xml" file in the folder is read into the stack
	''' before any subfolder is entered. All counters and the stack are passed `ByRef`, so totals
	''' accumulate across the whole tree.
	''' </summary>
	Public Sub ReadXMLFilesInDirectoryAndAddURLsToStack(ByRef sRootPath As String, ByRef sStack() As String, ByRef iStackLessPtr() As Integer, ByRef iStackMorePtr() As Integer, ByRef iLastRow As Integer, ByRef iMaxRows As Integer, ByRef iDuplicateCount As Integer, ByRef iCitingURLCount As Integer, ByRef iLinkCount As Integer, ByRef iJustUseHttp As Integer, ByRef iRemoveInitialText As Integer)
		Dim sFiles() As String
		Dim sFileName, sDirectory As String
		Dim sCurrentFile As String
		Dim sSubFolders() As String
		sFiles = Directory.GetFiles(sRootPath, "*.xml")
		
		For Each sFileName In sFiles
			sCurrentFile = Mid(sFileName, InStrRev(Replace(sFileName, "/", "\"), "\") + 1)
			Call ReadXMLFileAndAddURLsToStack(sFileName, sStack, iStackLessPtr, iStackMorePtr, iLastRow, iMaxRows, iDuplicateCount, iCitingURLCount, iLinkCount, iJustUseHttp, iRemoveInitialText)
		Next 
		
		sSubFolders = Directory.GetDirectories(sRootPath)
		For Each sDirectory In sSubFolders
			' A trailing backslash is added to each subfolder path before recursing.
			Call ReadXMLFilesInDirectoryAndAddURLsToStack(sDirectory & "\", sStack, iStackLessPtr, iStackMorePtr, iLastRow, iMaxRows, iDuplicateCount, iCitingURLCount, iLinkCount, iJustUseHttp, iRemoveInitialText)
		Next 
	End Sub
	
	''' <summary>
	''' Reads a Pajek file whose first line is "*Vertices n", followed by label lines and then
	''' either an `*Arcs` section (one "i j value" per line) or a `*Matrix` section (one row per
	''' line). `sLabels` and `iMatrix` are reallocated to size n, so their previous contents are
	''' lost.
	''' </summary>
	Public Sub LoadMatrixFromPajekFile(ByRef sFileName As String, ByRef sLabels() As String, ByRef iMatrix(,) As Integer, ByRef iDimensions As Integer)
        On Error GoTo ErrorHandler

        Dim i, j, value, x As Integer
        Dim s() As String
        Dim sLine As String
        Dim sr As StreamReader

        sr = New StreamReader(sFileName)
        sLine = sr.ReadLine()
        If sLine Is Nothing Then
            MsgBox("This Pajek Matrix seems to be empty, sorry!")
            sr.Close()
            Exit Sub
        End If

        If InStr(sLine, "*Vertices") > 0 Then
            ' "*Vertices " is 10 characters, so the count starts at position 11; e.g. "*Vertices
            ' 5" gives 5.
            iDimensions = Val(Mid(sLine, 11))
            ReDim sLabels(iDimensions)
            ReDim iMatrix(iDimensions, iDimensions)
            ' The header line itself also passes through this loop; for "*Vertices 5" the parsed
            ' index is `Val("*Vertices")` = 0, so it only writes an empty label to index 0.
            Do While (InStr(sLine, "*Arcs") < 1) And (InStr(sLine, "*Matrix") < 1) And Not sLine Is Nothing
                If Len(sLine) > 2 Then
                    ' The search starts at position 2 so a leading space, as produced by `Str`, is
                    ' skipped. E.g. for ` 3 "abc"` the space is found at 3, the closing quote is
                    ' dropped, the index is `Val(" 3")` = 3 and the label starts two characters
                    ' later, giving "abc".
                    x = InStr(2, sLine, " ")
                    If x > 0 Then
                        sLine = Left(sLine, Len(sLine) - 1)
                        j = Val(Left(sLine, x - 1))
                        sLabels(j) = Mid(sLine, x + 2)
                    End If
                End If
                sLine = sr.ReadLine
            Loop 

            If InStr(sLine, "*Arcs") > 0 Then
                sLine = sr.ReadLine()
                Do While Not sLine Is Nothing
                    s = Split(sLine)
                    If UBound(s) > 1 Then
                        ' Lines written with `Str` begin with a space, so splitting gives an empty
                        ' first field and the numbers shift one place; e.g. " 1 2 4" sets cell
                        ' (1,2) to 4.
                        If s(0) <> "" Then
                            i = Val(s(0))
                            j = Val(s(1))
                            value = Val(s(2))
                        Else
                            i = Val(s(1))
                            j = Val(s(2))
                            value = Val(s(3))
                        End If
                        iMatrix(i, j) = value
                    End If
                    sLine = sr.ReadLine
                Loop 
            Else
                sLine = sr.ReadLine
                Do While Not sLine Is Nothing
                    ' Tab-separated rows are split on tabs and anything else on spaces. Only lines
                    ' with at least two fields count as rows, so a 1×1 matrix row is skipped.
                    x = InStr(sLine, Chr(9))
                    If x > 0 Then
                        s = Split(sLine, Chr(9))
                    Else
                        s = Split(sLine)
                    End If
                    If UBound(s) > 0 Then
                        ' `i` starts at 0, so the first data row fills row 1; field k fills column
                        ' k+1.
                        i = i + 1 'Index_row to matrix
                        For j = 0 To UBound(s)
                            value = Val(s(j))
                            iMatrix(i, j + 1) = value
                        Next 
                    End If
                    sLine = sr.ReadLine
                Loop 
            End If
        Else
            MsgBox("Cannot process this type of Pajek Matrix or file error, sorry!")
        End If
        sr.Close()
        Exit Sub
ErrorHandler:
        MsgBox("[LoadMatrixFromPajekFile]Error in Pajek file? " & sFileName & vbCrLf & Err().Description)
        If Not sr Is Nothing Then sr.Close()
    End Sub
	
    ''' <summary>
    ''' Two passes over a link structure file (target lines start with a tab, and a source line
    ''' "name&lt;tab&gt;..." follows its targets). The first pass gives every name a trie number and
    ''' records the source number of each source line in order. The second pass writes each target
    ''' line as an arc from the source line that comes after it. Names have one leading dot removed
    ''' and are lower-cased before lookup.
    ''' </summary>
    Public Sub ConvertLinkListToSparsePajekMatrix(ByRef sLinkListFile As String, ByRef sPajekFile As String)
        On Error GoTo Error_Handler
        Dim i_TrieRows As Integer = 10000
        Dim i_TrieLastRow As Integer
        Dim i_Source, i_Target As Integer
        Dim s_ThisRowLeft As String
        Dim i_MaxLinks As Integer
        Dim i_LinkIdx As Integer
        Dim i_TabPos As Integer
        Dim j As Integer
        Dim iTrieStackWithLinks() As Integer
        Dim sTrieStack(i_TrieRows) As String
        Dim iTrieStackLessPtr(i_TrieRows) As Integer
        Dim iTrieStackMorePtr(i_TrieRows) As Integer

        i_MaxLinks = modFileOperations.i_CountLinesInFile(sLinkListFile)
        ' At most one entry per line is stored, so the line count plus one is enough room for all
        ' source numbers.
        ReDim iTrieStackWithLinks(i_MaxLinks + 1)

        Dim sr As StreamReader
        Dim sLine, sLowerTrimmedRowLeft As String
        sr = New StreamReader(sLinkListFile)
        sLine = sr.ReadLine()
        Do While Not sLine Is Nothing
            ' At most one new name is added per line, so checking for full capacity once per line
            ' and doubling is enough.
            If i_TrieLastRow = i_TrieRows Then
                i_TrieRows = i_TrieRows * 2
                ReDim Preserve sTrieStack(i_TrieRows)
                ReDim Preserve iTrieStackLessPtr(i_TrieRows)
                ReDim Preserve iTrieStackMorePtr(i_TrieRows)
            End If
            If sLine = "" Then
                'Do nothing
            Else
                i_TabPos = InStr(sLine, vbTab)
                If i_TabPos > 0 Then
                    If i_TabPos = 1 Then
                        s_ThisRowLeft = Mid(sLine, 2)
                    Else
                        s_ThisRowLeft = Left(sLine, i_TabPos - 1)
                    End If
                    ' The length test keeps a name consisting of a single "." unchanged instead of
                    ' reducing it to an empty string.
                    If s_ThisRowLeft.Length > 1 AndAlso s_ThisRowLeft.Substring(0, 1) = "." Then
                        s_ThisRowLeft = s_ThisRowLeft.Substring(1)
                    End If
                    sLowerTrimmedRowLeft = s_ThisRowLeft.ToLower
                    i_Source = Trie.i_GetTriePositionForString(sLowerTrimmedRowLeft, sTrieStack, iTrieStackLessPtr, iTrieStackMorePtr, i_TrieLastRow, True)
                    ' Only lines with text before the tab are source lines; their trie numbers are
                    ' stored in file order, one per source line.
                    If i_TabPos > 1 Then
                        i_LinkIdx = i_LinkIdx + 1
                        iTrieStackWithLinks(i_LinkIdx) = i_Source
                    End If
                End If
            End If
            sLine = sr.ReadLine()
        Loop
        sr.Close()

        Dim sw As New StreamWriter(sPajekFile, False)
        ' Vertex numbers are trie positions 1 to `i_TrieLastRow`, written with `Str` so each line
        ' starts with a space, as `LoadMatrixFromPajekFile` expects.
        sw.WriteLine("*Vertices" & Str(i_TrieLastRow))
        For j = 1 To i_TrieLastRow
            sw.WriteLine(Str(j) & " """ & sTrieStack(j) & """")
        Next
        ' `i_LinkIdx` is 1 while reading the targets of the first source line and advances past
        ' each source line, so every target block is paired with the source line that closes it.
        i_LinkIdx = 1
        sw.WriteLine("*Arcs")
        sr = New StreamReader(sLinkListFile)
        sLine = sr.ReadLine()
        Do While Not sLine Is Nothing
            If sLine = "" Then
                'Do nothing
            Else
                i_TabPos = InStr(sLine, vbTab)
                If i_TabPos > 0 Then
                    If i_TabPos = 1 Then
                        s_ThisRowLeft = Mid(sLine, 2)
                        If s_ThisRowLeft.Length > 1 AndAlso s_ThisRowLeft.Substring(0, 1) = "." Then
                            s_ThisRowLeft = s_ThisRowLeft.Substring(1)
                        End If
                        sLowerTrimmedRowLeft = s_ThisRowLeft.ToLower
                        ' Every name was inserted in the first pass, so this lookup finds the
                        ' number already given to it, and arcs use the same numbering as the
                        ' vertex list.
                        i_Target = Trie.i_GetTriePositionForString(sLowerTrimmedRowLeft, sTrieStack, iTrieStackLessPtr, iTrieStackMorePtr, i_TrieLastRow, True)
                        If iTrieStackWithLinks(i_LinkIdx) > 0 And i_Target > 0 Then
                            sw.WriteLine(Str(iTrieStackWithLinks(i_LinkIdx)) & Str(i_Target) & " 1")
                        End If
                    Else
                        i_LinkIdx = i_LinkIdx + 1
                    End If
                End If
            End If
            sLine = sr.ReadLine()
        Loop
        sr.Close()
        sw.Close()
        Exit Sub
Error_Handler:
        MsgBox("Error converting link list " & sLinkListFile & " to Pajek matrix " & vbCrLf & Err().Description)
        If Not sr Is Nothing Then sr.Close()
        If Not sw Is Nothing Then sw.Close()
    End Sub


    ''' <summary>
    ''' Converts every "*.txt" in `sSourceFolder` into a ".net" file of the same base name in
    ''' `sDifferentTargetFolder`, e.g. "site.txt" becomes "site.net". `sDifferentTargetFolder` is
    ''' concatenated directly, so it must end with a path separator.
    ''' </summary>
    Public Sub ConvertAllLinkListsToSparsePajekMatrices(ByRef sSourceFolder As String, ByRef sDifferentTargetFolder As String, ByRef prgProgress As ProgressBar)

        'Get list of files, works out percentages and updates bar.
        Dim s As String
        Dim sbasename As String
        Dim sFiles() As String = Directory.GetFiles(sSourceFolder, "*.txt")
        prgProgress.Maximum = UBound(sFiles) + 1
        prgProgress.Value = 0
        'Converts the files one by one.
        For Each s In sFiles
            prgProgress.Value += 1
            ' `DoEvents` lets the progress bar repaint between files on the UI thread.
            Application.DoEvents()
            sbasename = Mid(s, InStrRev(Replace(s, "/", "\"), "\") + 1)
            ConvertLinkListToSparsePajekMatrix(s, sDifferentTargetFolder & Mid(sbasename, 1, Len(sbasename) - 3) & "net")
        Next
        prgProgress.Value = 0
    End Sub


    ''' <summary>
    ''' Order matters: the merged ".txt" must be complete before the converter reads it back.
    ''' `sTargetPath` is joined directly to the base name, so it must end with a separator.
    ''' </summary>
    Public Sub ConvertSetOfLinkListFilesToSparsePajekMatrix(ByRef sSourcePath As String, ByRef sTargetPath As String, ByRef sTargetBaseFileName As String, ByVal bAddEmptyPagesForEmptyFiles As Boolean)
        'Converts a set of link lists to a Pajek matrix xxxxx.net in two steps
        'Step 1 - merge all the link lists together
        'Step 2 - compile the merged link list into Pajek

        On Error GoTo Error_Handler

        ' The prompt appears only if files starting with the base name already exist; otherwise
        ' the folder is created first so the writers below can open their files.
        If Dir(sTargetPath + sTargetBaseFileName + "*.*") <> "" Then
            If MsgBox("About to write to the directory " & sTargetPath & " Is this OK?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        Else
            SafeMakeFolder(sTargetPath)
        End If

        MergeAllLinkStructureFilesInFolder(sSourcePath, sTargetPath & sTargetBaseFileName & ".txt", bAddEmptyPagesForEmptyFiles)
        ConvertLinkListToSparsePajekMatrix(sTargetPath & sTargetBaseFileName & ".txt", sTargetPath & sTargetBaseFileName & ".net")
        Exit Sub
Error_Handler:
        MsgBox("[ConvertSetOfLinkListFilesToSparsePajekMatrix] Error converting link list files in " & sSourcePath & " to Pajek matrix." & vbCrLf & Err().Description)
    End Sub
	
    ''' <summary>
    ''' Concatenates every "*.txt" in `sSourcePath` into one file, line by line in the order
    ''' `Directory.GetFiles` returns them. With `bAddEmptyPagesForEmptyFiles` set, an empty file
    ''' adds a "name&lt;tab&gt;1" source line with no targets, so that page still becomes a vertex.
    ''' </summary>
    Public Sub MergeAllLinkStructureFilesInFolder(ByRef sSourcePath As String, ByRef sTargetFileNameAndPath As String, ByVal bAddEmptyPagesForEmptyFiles As Boolean)

		On Error GoTo Error_Handler
		
        Dim sr As StreamReader
        Dim sw As New StreamWriter(sTargetFileNameAndPath, False)
        Dim i_RowsInThisFile As Integer
        Dim s_ThisRowLeft As String
        Dim s() As String
        Dim sFile As String
        Dim sFileTrimmed As String

        s = Directory.GetFiles(sSourcePath, "*.txt")
        For Each sFile In s
            sr = New StreamReader(sFile)
            i_RowsInThisFile = 0
            s_ThisRowLeft = sr.ReadLine()
            Do While Not s_ThisRowLeft Is Nothing
                sw.WriteLine(s_ThisRowLeft)
                i_RowsInThisFile = i_RowsInThisFile + 1
                s_ThisRowLeft = sr.ReadLine()
            Loop
            sr.Close()
            If (i_RowsInThisFile = 0) And bAddEmptyPagesForEmptyFiles Then
                ' If we have a blank file then find its URL and enter it in the merged file
                ' so relative affiliations are right - the URL is looked up
                ' from the file name in the crawl sites.
                sFileTrimmed = s_ExtractFilename(sFile)
                s_ThisRowLeft = s_LookupDomainNameOrSiteNameFromFileName(sFileTrimmed)
                If s_ThisRowLeft <> "" Then
                    ' This line has text before its tab, so the converter treats it as a source
                    ' line and the page gets a vertex number even though it has no arcs.
                    sw.WriteLine(s_ThisRowLeft & "" & vbTab & "1")
                Else
                    MsgBox("Can't find filename in crawlsites file for " & sFile)
                End If
            End If
        Next
        sw.Close()
        Exit Sub
Error_Handler:
        MsgBox("[MergeError] Error merging link list files in " & sSourcePath & " to " & sTargetFileNameAndPath & vbCrLf & Err.Description)
        If Not sr Is Nothing Then sr.Close()
        If Not sw Is Nothing Then sw.Close()
    End Sub

    ''' <summary>
    ''' Writes the matrix in the format named by `sType`; the strings must match a `Case` exactly,
    ''' and any other value leaves an empty file.
    ''' </summary>
    Public Sub SaveMatrix(ByRef sFileName As String, ByRef sType As String, ByRef sMatrixLabels() As String, ByRef iMatrix(,) As Integer, ByRef iMatrixSize As Integer)
        Dim RowTotalArray() As Integer
        Dim ColTotalArray() As Integer
        Dim i, j As Integer
        Dim sw As StreamWriter
        Dim sw2 As StreamWriter
        Dim CorelDrawTotals() As Integer
        sw = New StreamWriter(sFileName, False)
        Select Case sType
            ' Row i's total sums across its cells and column j's total sums down its cells; both
            ' are listed against the same label, e.g. cells (1,2)=3 and (2,1)=1 give row totals
            ' 3,1 and column totals 1,3.
            Case "Row and column totals"
                ReDim RowTotalArray(iMatrixSize)
                ReDim ColTotalArray(iMatrixSize)
                For i = 1 To iMatrixSize
                    For j = 1 To iMatrixSize
                        RowTotalArray(i) += iMatrix(i, j)
                        ColTotalArray(j) += iMatrix(i, j)
                    Next
                Next
                sw.WriteLine("""Label"",""RowTotal"",""ColTotal""")
                For i = 1 To iMatrixSize
                    sw.WriteLine("""" & sMatrixLabels(i) & """," & Format(RowTotalArray(i)) & "," & Format(ColTotalArray(i)))
                Next
            ' The header line starts with an empty cell, so each quoted column label sits above
            ' its column and each row begins with its quoted label.
            Case "Excel - comma separated variables (csv)"
                For i = 1 To iMatrixSize
                    sw.Write("," & """" & sMatrixLabels(i) & """")
                Next
                sw.WriteLine()
                For i = 1 To iMatrixSize
                    sw.Write(Chr(34) & sMatrixLabels(i) & Chr(34))
                    For j = 1 To iMatrixSize
                        sw.Write("," & Format(iMatrix(i, j)))
                    Next
                    sw.WriteLine()
                Next
            Case "Text matrix and labels (txt)"
                ' Labels go to a separate file named after `sFileName` with its extension removed
                ' and " labels.txt" added; the matrix rows are tab-separated with no trailing tab.
                sw2 = New StreamWriter(s_ChopFileNameExtension(sFileName) & " labels.txt", False)
                For i = 1 To iMatrixSize
                    sw2.WriteLine(Chr(34) & sMatrixLabels(i) & Chr(34))
                    For j = 1 To (iMatrixSize - 1)
                        sw.Write(Format(iMatrix(i, j)) & Chr(9))
                    Next
                    sw.WriteLine(Format(iMatrix(i, iMatrixSize)))
                Next
                sw2.Close()
            ' One line per positive cell: value, row label and column label, tab-separated.
            Case "Bibexcel txt"
                For i = 1 To iMatrixSize
                    For j = 1 To iMatrixSize
                        If iMatrix(i, j) > 0 Then sw.WriteLine(Format(iMatrix(i, j)) & Chr(9) & sMatrixLabels(i) & Chr(9) & sMatrixLabels(j))
                    Next
                Next
            Case "Bibexcel lab"
                For i = 1 To iMatrixSize
                    For j = 1 To iMatrixSize
                        If iMatrix(i, j) > 0 Then sw.WriteLine(sMatrixLabels(i) & Chr(9) & sMatrixLabels(j))
                    Next
                Next
            ' A tab-separated table whose header row starts with a tab so labels align over their
            ' columns, preceded by a "Docnr" line.
            Case "Bibexcel Ma5"
                sw.WriteLine("Docnr")
                For i = 1 To iMatrixSize
                    sw.Write(Chr(9) & sMatrixLabels(i))
                Next
                sw.WriteLine()
                For i = 1 To iMatrixSize
                    sw.Write(sMatrixLabels(i))
                    For j = 1 To iMatrixSize
                        sw.Write(Chr(9) & Format(iMatrix(i, j)))
                    Next
                    sw.WriteLine()
                Next
            ' Lists each positive cell as "row label, column label, value", then one line per
            ' label with the sum of its positive row cells.
            Case "Corel Draw Macro"
                ReDim CorelDrawTotals(iMatrixSize)
                For i = 1 To iMatrixSize
                    For j = 1 To iMatrixSize
                        If iMatrix(i, j) > 0 Then
                            CorelDrawTotals(i) = CorelDrawTotals(i) + iMatrix(i, j)
                            sw.WriteLine(sMatrixLabels(i) & vbTab & sMatrixLabels(j) & vbTab & Format(iMatrix(i, j)))
                        End If
                    Next
                Next
                For i = 1 To iMatrixSize
                    sw.WriteLine(sMatrixLabels(i) & vbTab & Format(CorelDrawTotals(i)))
                Next
        End Select
        sw.Close()
    End Sub

End Module
