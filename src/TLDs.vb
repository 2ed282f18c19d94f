Option Explicit On
Module TLDs
    ' Country-code TLDs (given without their dot, as s_GetTLDFromURL returns them) and their
    ' country names, plus guesses of a country TLD for sites under generic TLDs.

    ' ISO 3166-1 alpha-2 codes as "code|Name" pairs separated by ";", with the usual ccTLD
    ' exceptions: "uk" (ISO GB, "gb" is kept too, after it so that estimates give "uk"), "eu" and
    ' "ac". Names must not hold "|" or ";".
    Private Const COUNTRY_DATA As String = _
        "ac|Ascension Island;ad|Andorra;ae|United Arab Emirates;af|Afghanistan;ag|Antigua and Barbuda;" & _
        "ai|Anguilla;al|Albania;am|Armenia;ao|Angola;aq|Antarctica;ar|Argentina;as|American Samoa;" & _
        "at|Austria;au|Australia;aw|Aruba;ax|Aland Islands;az|Azerbaijan;ba|Bosnia and Herzegovina;" & _
        "bb|Barbados;bd|Bangladesh;be|Belgium;bf|Burkina Faso;bg|Bulgaria;bh|Bahrain;bi|Burundi;" & _
        "bj|Benin;bl|Saint Barthelemy;bm|Bermuda;bn|Brunei;bo|Bolivia;bq|Caribbean Netherlands;" & _
        "br|Brazil;bs|Bahamas;bt|Bhutan;bv|Bouvet Island;bw|Botswana;by|Belarus;bz|Belize;ca|Canada;" & _
        "cc|Cocos Islands;cd|DR Congo;cf|Central African Republic;cg|Congo;ch|Switzerland;" & _
        "ci|Cote d'Ivoire;ck|Cook Islands;cl|Chile;cm|Cameroon;cn|China;co|Colombia;cr|Costa Rica;" & _
        "cu|Cuba;cv|Cape Verde;cw|Curacao;cx|Christmas Island;cy|Cyprus;cz|Czech Republic;" & _
        "de|Germany;dj|Djibouti;dk|Denmark;dm|Dominica;do|Dominican Republic;dz|Algeria;ec|Ecuador;" & _
        "ee|Estonia;eg|Egypt;eh|Western Sahara;er|Eritrea;es|Spain;et|Ethiopia;eu|European Union;" & _
        "fi|Finland;fj|Fiji;fk|Falkland Islands;fm|Micronesia;fo|Faroe Islands;fr|France;ga|Gabon;" & _
        "gd|Grenada;ge|Georgia;gf|French Guiana;gg|Guernsey;gh|Ghana;gi|Gibraltar;" & _
        "gl|Greenland;gm|Gambia;gn|Guinea;gp|Guadeloupe;gq|Equatorial Guinea;gr|Greece;" & _
        "gs|South Georgia and the South Sandwich Islands;gt|Guatemala;gu|Guam;gw|Guinea-Bissau;" & _
        "gy|Guyana;hk|Hong Kong;hm|Heard Island and McDonald Islands;hn|Honduras;hr|Croatia;ht|Haiti;" & _
        "hu|Hungary;id|Indonesia;ie|Ireland;il|Israel;im|Isle of Man;in|India;" & _
        "io|British Indian Ocean Territory;iq|Iraq;ir|Iran;is|Iceland;it|Italy;je|Jersey;jm|Jamaica;" & _
        "jo|Jordan;jp|Japan;ke|Kenya;kg|Kyrgyzstan;kh|Cambodia;ki|Kiribati;km|Comoros;" & _
        "kn|Saint Kitts and Nevis;kp|North Korea;kr|South Korea;kw|Kuwait;ky|Cayman Islands;" & _
        "kz|Kazakhstan;la|Laos;lb|Lebanon;lc|Saint Lucia;li|Liechtenstein;lk|Sri Lanka;lr|Liberia;" & _
        "ls|Lesotho;lt|Lithuania;lu|Luxembourg;lv|Latvia;ly|Libya;ma|Morocco;mc|Monaco;md|Moldova;" & _
        "me|Montenegro;mf|Saint Martin;mg|Madagascar;mh|Marshall Islands;mk|North Macedonia;ml|Mali;" & _
        "mm|Myanmar;mn|Mongolia;mo|Macao;mp|Northern Mariana Islands;mq|Martinique;mr|Mauritania;" & _
        "ms|Montserrat;mt|Malta;mu|Mauritius;mv|Maldives;mw|Malawi;mx|Mexico;my|Malaysia;" & _
        "mz|Mozambique;na|Namibia;nc|New Caledonia;ne|Niger;nf|Norfolk Island;ng|Nigeria;" & _
        "ni|Nicaragua;nl|Netherlands;no|Norway;np|Nepal;nr|Nauru;nu|Niue;nz|New Zealand;om|Oman;" & _
        "pa|Panama;pe|Peru;pf|French Polynesia;pg|Papua New Guinea;ph|Philippines;pk|Pakistan;" & _
        "pl|Poland;pm|Saint Pierre and Miquelon;pn|Pitcairn;pr|Puerto Rico;ps|Palestine;pt|Portugal;" & _
        "pw|Palau;py|Paraguay;qa|Qatar;re|Reunion;ro|Romania;rs|Serbia;ru|Russia;rw|Rwanda;" & _
        "sa|Saudi Arabia;sb|Solomon Islands;sc|Seychelles;sd|Sudan;se|Sweden;sg|Singapore;" & _
        "sh|Saint Helena;si|Slovenia;sj|Svalbard and Jan Mayen;sk|Slovakia;sl|Sierra Leone;" & _
        "sm|San Marino;sn|Senegal;so|Somalia;sr|Suriname;ss|South Sudan;st|Sao Tome and Principe;" & _
        "sv|El Salvador;sx|Sint Maarten;sy|Syria;sz|Eswatini;tc|Turks and Caicos Islands;td|Chad;" & _
        "tf|French Southern Territories;tg|Togo;th|Thailand;tj|Tajikistan;tk|Tokelau;tl|Timor-Leste;" & _
        "tm|Turkmenistan;tn|Tunisia;to|Tonga;tr|Turkey;tt|Trinidad and Tobago;tv|Tuvalu;tw|Taiwan;" & _
        "tz|Tanzania;ua|Ukraine;ug|Uganda;uk|United Kingdom;gb|United Kingdom;" & _
        "um|United States Minor Outlying Islands;" & _
        "us|United States;uy|Uruguay;uz|Uzbekistan;va|Vatican City;" & _
        "vc|Saint Vincent and the Grenadines;ve|Venezuela;vg|British Virgin Islands;" & _
        "vi|US Virgin Islands;vn|Vietnam;vu|Vanuatu;wf|Wallis and Futuna;ws|Samoa;ye|Yemen;" & _
        "yt|Mayotte;za|South Africa;zm|Zambia;zw|Zimbabwe"

    ' Rows of (code, country name), and rows of (code, lower case key) for the estimates.
    Private ReadOnly sgCountry(,) As String = s_SplitTable(COUNTRY_DATA, False)
    Private ReadOnly sgPlaceKey(,) As String = s_SplitTable(COUNTRY_DATA, True)

    ''' <summary>
    ''' Returns the country name for a country-code TLD given without its dot, so "uk" gives
    ''' "United Kingdom". Case is ignored and spaces around the code are trimmed. Anything not in
    ''' the table, such as "com", comes back unchanged.
    ''' </summary>
    Public Function s_NameTLD(ByVal sTLD As String) As String
        Dim i As Integer
        Dim sCode As String = LCase(Trim(sTLD))
        For i = 0 To sgCountry.GetUpperBound(0)
            If sgCountry(i, 0) = sCode Then Return sgCountry(i, 1)
        Next i
        Return sTLD
    End Function

    ''' <summary>
    ''' Guesses a country TLD, without its dot, for a URL under .com, .net, .org, .info or .name
    ''' from a country name of the table in its host and path, with spaces, hyphens and
    ''' apostrophes removed (five letters or more). Case is ignored. The match starting earliest in the URL wins, and on a tie the
    ''' longer one, so "nigeria" beats "niger". Returns "" when nothing matches.
    ''' </summary>
    Public Function s_EstimateTLDFromGenericURL(ByVal sURL As String) As String
        Dim i As Integer, iPos As Integer, iBestPos As Integer, iBestLen As Integer
        Dim sText As String, sTLD As String = ""
        If sURL = "" Then Return ""
        sText = LCase(sURL)
        For i = 0 To sgPlaceKey.GetUpperBound(0)
            iPos = InStr(sText, sgPlaceKey(i, 1))
            If iPos > 0 AndAlso (iBestPos = 0 OrElse iPos < iBestPos OrElse _
                    (iPos = iBestPos AndAlso Len(sgPlaceKey(i, 1)) > iBestLen)) Then
                iBestPos = iPos
                iBestLen = Len(sgPlaceKey(i, 1))
                sTLD = sgPlaceKey(i, 0)
            End If
        Next i
        Return sTLD
    End Function

    ''' <summary>
    ''' The same estimate as s_EstimateTLDFromGenericURL, for a URL under .to.
    ''' </summary>
    Public Function s_EstimateTLDFromToURL(ByVal sURL As String) As String
        Return s_EstimateTLDFromGenericURL(sURL)
    End Function

    ''' <summary>
    ''' The same estimate as s_EstimateTLDFromGenericURL, for a URL under .tv.
    ''' </summary>
    Public Function s_EstimateTLDFromTvURL(ByVal sURL As String) As String
        Return s_EstimateTLDFromGenericURL(sURL)
    End Function

    ''' <summary>
    ''' Splits "code|text" pairs separated by ";" into rows of (code, text). With bKeys, the text
    ''' is made lower case with spaces, hyphens and apostrophes removed, and texts shorter than
    ''' five letters are dropped.
    ''' </summary>
    Private Function s_SplitTable(ByVal sData As String, ByVal bKeys As Boolean) As String(,)
        Dim i As Integer
        Dim sPair() As String, sKey As String
        Dim sCodes As New List(Of String), sTexts As New List(Of String)
        For Each sEntry As String In sData.Split(";"c)
            sPair = sEntry.Split("|"c)
            sKey = If(bKeys, LCase(sPair(1)).Replace(" ", "").Replace("-", "").Replace("'", ""), sPair(1))
            If Not bKeys OrElse Len(sKey) >= 5 Then
                sCodes.Add(sPair(0))
                sTexts.Add(sKey)
            End If
        Next sEntry
        Dim sTable(sCodes.Count - 1, 1) As String
        For i = 0 To sCodes.Count - 1
            sTable(i, 0) = sCodes(i)
            sTable(i, 1) = sTexts(i)
        Next i
        Return sTable
    End Function
End Module
