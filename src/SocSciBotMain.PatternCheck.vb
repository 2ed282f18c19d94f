Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class SocSciBotMain
	Inherits System.Windows.Forms.Form

	'This function looks at a URL and works out if its suffix (filename
	'and filename extension) DON'T get a tick from us, EG
	'    makefile *
	'    tpd *
	'and the like. Returns false if the pattern combination is on this list.
	Private Function b_FileNameAndFileExtensionPatternAreOK(ByRef sShortURL As String) As Boolean

		Dim sFileNameWithNoPath As String = zPARSEURL.s_GetFileNameFromURL(sShortURL)

		' Option Compare Text makes these comparisons case-insensitive, so "Makefile" also
		' matches. Only an exact whole-name match counts; "makefile.txt" falls through to the
		' extension check.
		Select Case sFileNameWithNoPath
			Case "makefile", "MIND", "fsTest", "tpd", "itiUtil", "util", "sigtest", "stmPanel", "fastStm", "outfile", "joe", "browser", "configure", "tds", "xleem", "vcr", "xgrab", "core", "bell", "idlAnzeige", "happyHippo", "enterprise", "vl", "smictest", "sminettest", "nvsd", "nvsd.fix" 'File with particular names we don't want
				'skip any Makefile
				LogIssue("OMIT file by name: " & sShortURL)
				b_FileNameAndFileExtensionPatternAreOK = False
			Case Else
				' Unlike name matches, files rejected by extension are not logged.
				Select Case zPARSEURL.s_FileType(sFileNameWithNoPath)
					' Also case-insensitive; entries listed twice, such as "ttf" and "o", change
					' nothing.
					Case "gif", "jpg", "jpeg", "pdf", "png", "doc", "docx", "wrl", "xls", "xlsx", "exe", "mdb", "bmp", "zip", "wav", "mpg", "mpeg", "avi", "mov", "qtw", "java", "map", "ra", "au", "hqx", "mp3", "ps", "text", "txt", "ppt", "pptx", "rtf", "ftp", "gz", "z", "tex", "ref", "eps", "pdb", "log", "f", "prn", "bib", "ppm", "pgm", "c", "tif", "tiff", "tgz", "btr", "cnf", "lck", "dvi", "tar", "h", "wp5", "class", "tbk", "ttf", "pcx", "ttf", "mp2", "bin", "rm", "aiff", "mid", "o", "lib", "lccd", "linux_ix86", "epsf", "o", "dat", "so", "fax", "fg4", "qt", "a", "sgi", "0", "2", "4", "solaris", "alt", "prof", "build", "old", "bak", "mcs", "rlm", "pix", "pkg", "asx", "pdx", "hwp", "dll", "scr", "wpd", "cab", "sysData", "inv", "swf", "mp4"
						b_FileNameAndFileExtensionPatternAreOK = False
					Case Else
						' Any extension not listed is accepted, so unfamiliar types get fetched.
						b_FileNameAndFileExtensionPatternAreOK = True
				End Select
		End Select
	End Function
End Class
