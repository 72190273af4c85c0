Option Explicit On

Imports System.Drawing.Printing
Imports System.Data.SqlClient


Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Maps a two-letter country code to one printable ASCII byte. Each main market gets its own
    ''' byte in 65 to 84 or 97 to 125. Other listed countries share 126 ('~'), and anything
    ''' unmatched gets 33 ('!'). Every branch assigns the result, so the Byte default of 0 is never
    ''' returned.
    ''' </summary>
    Private Function ISOByte(ISOCode As String) As Byte

        ' Matching is exact. No trimming or case folding is done here, so "GB " with a trailing
        ' space, a three-letter code, or Nothing all fall through to 33. Under the default Option
        ' Compare Binary, lowercase "gb" also falls through. Only "GB" matches for Britain, so
        ' "UK" gives 33.
        Select Case ISOCode
            ' Twenty codes take consecutive uppercase letters from 65 ('A') through 84 ('T'). The
            ' bytes 85 to 96 are never returned by this function, so a byte in that range cannot
            ' have come from here.
            Case "LU" ' LUXEMBOURG
                ISOByte = 65 'A
            Case "AT" ' AUSTRIA
                ISOByte = 66 'B
            Case "IT" ' ITALY
                ISOByte = 67 'C
            Case "ES" ' SPAIN
                ISOByte = 68 'D
            Case "US" ' UNITED STATES
                ISOByte = 69 'E
            Case "NZ" ' NEW ZEALAND
                ISOByte = 70 'F
            Case "CH" ' SWITZERLAND
                ISOByte = 71 'G
            Case "BE" ' BELGIUM
                ISOByte = 72 'H
            Case "DE" ' GERMANY
                ISOByte = 73 'I
            Case "IE" ' IRELAND
                ISOByte = 74 'J
            Case "FR" ' FRANCE
                ISOByte = 75 'K
            Case "SE" ' SWEDEN
                ISOByte = 76 'L
            Case "GB" ' GREAT BRITAIN (UK)
                ISOByte = 77 'M
            Case "CA" ' CANADA
                ISOByte = 78 'N
            Case "ZA" ' SOUTH AFRICA
                ISOByte = 79 'O
            Case "NO" ' NORWAY
                ISOByte = 80 'P
            Case "AU" ' AUSTRALIA
                ISOByte = 81 'Q
            Case "IN" ' INDIA
                ISOByte = 82 'R
            Case "DK" ' DENMARK
                ISOByte = 83 'S
            Case "NL" ' NETHERLANDS (HOLLAND)
                ISOByte = 84 'T
            ' The second run of distinct markers starts at 97 ('a') and runs through 125 ('}'),
            ' giving 29 codes. With the 20 above, 49 markets can be told apart from their byte
            ' alone.
            Case "CZ" ' CZECH REPUBLIC
                ISOByte = 97 'a
            Case "LV" ' LATVIA
                ISOByte = 98 'b
            Case "RU" ' RUSSIAN FEDERATION
                ISOByte = 99 'c
            Case "HU" ' HUNGARY
                ISOByte = 100 'd
            ' YU holds its own distinct byte, 101 ('e'). Reusing 101 for another country would
            ' make two codes produce the same marker, with nothing in this function to tell them
            ' apart.
            Case "YU" ' YUGOSLAVIA
                ISOByte = 101 'e
            Case "LT" ' LITHUANIA
                ISOByte = 102 'f
            Case "IS" ' ICELAND
                ISOByte = 103 'g
            Case "PT" ' PORTUGAL
                ISOByte = 104 'h
            Case "GR" ' GREECE
                ISOByte = 105 'i
            Case "HR" ' CROATIA
                ISOByte = 106 'j
            Case "BY" ' BELARUS
                ISOByte = 107 'k
            Case "CY" ' CYPRUS
                ISOByte = 108 'l
            Case "AM" ' ARMENIA
                ISOByte = 109 'm
            Case "SM" ' SAN MARINO
                ISOByte = 110 'n
            Case "PL" ' POLAND
                ISOByte = 111 'o
            Case "TR" ' TURKEY
                ISOByte = 112 'p
            Case "RO" ' ROMANIA
                ISOByte = 113 'q
            Case "EE" ' ESTONIA
                ISOByte = 114 'r
            Case "GE" ' GEORGIA
                ISOByte = 115 's
            Case "AD" ' ANDORRA
                ISOByte = 116 't
            Case "BA" ' BOSNIA AND HERZEGOVINA
                ISOByte = 117 'u
            Case "UA" ' UKRAINE
                ISOByte = 118 'v
            Case "MC" ' MONACO
                ISOByte = 119 'w
            Case "FI" ' FINLAND
                ISOByte = 120 'x
            Case "SK" ' SLOVAKIA
                ISOByte = 121 'y
            Case "MK" ' MACEDONIA
                ISOByte = 122 'z
            ' Past 'z' (122) the run continues into the symbols 123 to 125. 126 is taken by the
            ' shared group, and 127 is a control character, so this run has no printable value
            ' left after 125.
            Case "LI" ' LIECHTENSTEIN
                ISOByte = 123 '{
            Case "BG" ' BULGARIA
                ISOByte = 124 '|
            Case "SI" ' SLOVENIA
                ISOByte = 125 '}
            ' AZ sits at the end of the distinct run but returns the shared 126, the same as the
            ' block below. A byte of 126 therefore cannot be traced back to AZ or to any other
            ' single country.
            Case "AZ" ' AZERBAIJAN
                ISOByte = 126 '~
            ' From here to Case Else every code returns 126. Only the bytes 65 to 84 and 97 to 125
            ' map back to exactly one code. For 126 and 33 the original code has to be kept
            ' elsewhere if it is needed.
            Case "BZ" ' BELIZE
                ISOByte = 126 '~ 
            Case "DZ" ' ALGERIA
                ISOByte = 126 '~
            Case "KZ" ' KAZAKHSTAN
                ISOByte = 126 '~
            Case "MZ" ' MOZAMBIQUE
                ISOByte = 126 '~
            Case "RW" ' RWANDA
                ISOByte = 126 '~
            Case "TW" ' TAIWAN
                ISOByte = 126 '~
            Case "ZW" ' ZIMBABWE
                ISOByte = 126 '~
            Case "BV" ' BOUVET ISLAND
                ISOByte = 126 '~
            Case "CV" ' CABO VERDE
                ISOByte = 126 '~
            Case "MV" ' MALDIVES
                ISOByte = 126 '~
            Case "SV" ' EL SALVADOR
                ISOByte = 126 '~
            Case "TV" ' TUVALU
                ISOByte = 126 '~
            Case "CU" ' CUBA
                ISOByte = 126 '~
            Case "GU" ' GUAM
                ISOByte = 126 '~
            Case "MU" ' REPUBLIC OF MAURITIUS
                ISOByte = 126 '~
            Case "NU" ' NIUE
                ISOByte = 126 '~
            Case "VU" ' VANUATU
                ISOByte = 126 '~
            Case "BT" ' BHUTAN
                ISOByte = 126 '~
            Case "ET" ' ETHIOPIA
                ISOByte = 126 '~
            Case "GT" ' GUATEMALA
                ISOByte = 126 '~
            Case "HT" ' HAITI
                ISOByte = 126 '~
            Case "MT" ' MALTA
                ISOByte = 126 '~
            ' VB allows repeated Case values, and the first matching Case wins. A code added
            ' further down that already appears above is never reached and keeps its earlier byte,
            ' so search the list before adding or moving an entry.
            Case "ST" ' SAO TOME & PRINCIPE (formerly DEMOCRATIC REPUBLIC OF SAO TOME & PRINCIPE)
                ISOByte = 126 '~
            Case "TT" ' TRINIDAD & TOBAGO
                ISOByte = 126 '~
            Case "YT" ' MAYOTTE
                ISOByte = 126 '~
            Case "AS" ' AMERICAN SAMOA
                ISOByte = 126 '~
            Case "BS" ' BAHAMAS (THE COMMONWEALTH OF THE BAHAMAS)
                ISOByte = 126 '~
            Case "GS" ' SOUTH GEORGIA & THE SOUTH SANDWICH ISLANDS
                ISOByte = 126 '~
            Case "LS" ' LESOTHO
                ISOByte = 126 '~
            Case "MS" ' MONTSERRAT
                ISOByte = 126 '~
            Case "WS" ' SAMOA (formerly WESTERN SAMOA)
                ISOByte = 126 '~
            Case "AR" ' ARGENTINA
                ISOByte = 126 '~
            Case "BR" ' BRAZIL
                ISOByte = 126 '~
            Case "CR" ' COSTA RICA
                ISOByte = 126 '~
            Case "ER" ' ERITREA
                ISOByte = 126 '~
            Case "IR" ' IRAN
                ISOByte = 126 '~
            Case "KR" ' KOREA (SOUTH KOREA)
                ISOByte = 126 '~
            Case "LR" ' LIBERIA
                ISOByte = 126 '~
            Case "MR" ' MAURITANIA
                ISOByte = 126 '~
            Case "FK" ' FALKLAND ISLANDS
                ISOByte = 126 '~
            Case "HK" ' HONG KONG
                ISOByte = 126 '~
            Case "LK" ' SRI LANKA
                ISOByte = 126 '~
            Case "PK" ' PAKISTAN
                ISOByte = 126 '~
            Case "TK" ' TOKELAU
                ISOByte = 126 '~
            Case "BJ" ' BENIN
                ISOByte = 126 '~
            Case "DJ" ' DJIBOUTI
                ISOByte = 126 '~
            Case "FJ" ' FIJI
                ISOByte = 126 '~
            Case "SJ" ' SVALBARD & JAN MAYEN ISLANDS
                ISOByte = 126 '~
            Case "TJ" ' TAJIKISTAN
                ISOByte = 126 '~
            Case "AI" ' ANGUILLA
                ISOByte = 126 '~
            Case "BI" ' BURUNDI
                ISOByte = 126 '~
            Case "CI" ' COTE D'IVOIRE (formerly IVORY COAST)
                ISOByte = 126 '~
            Case "GI" ' GIBRALTAR
                ISOByte = 126 '~
            Case "KI" ' KIRIBATI
                ISOByte = 126 '~
            Case "NI" ' NICARAGUA
                ISOByte = 126 '~
            Case "VI" ' VIRGIN ISLANDS
                ISOByte = 126 '~
            Case "BH" ' BAHRAIN
                ISOByte = 126 '~
            Case "EH" ' WESTERN SAHARA
                ISOByte = 126 '~
            Case "GH" ' GHANA
                ISOByte = 126 '~
            Case "KH" ' CAMBODIA (formerly KAMPUCHEA)
                ISOByte = 126 '~
            Case "MH" ' MARSHALL ISLANDS
                ISOByte = 126 '~
            Case "PH" ' PHILIPPINES
                ISOByte = 126 '~
            Case "SH" ' SAINT HELENA, ASCENSION & TRISTAN DA CUNHA
                ISOByte = 126 '~
            Case "TH" ' THAILAND
                ISOByte = 126 '~
            Case "AG" ' ANTIGUA & BARBUDA
                ISOByte = 126 '~
            Case "CG" ' CONGO
                ISOByte = 126 '~
            Case "EG" ' EGYPT
                ISOByte = 126 '~
            Case "KG" ' KYRGYZSTAN (formerly KIRGHIZIA)
                ISOByte = 126 '~
            Case "MG" ' MADAGASCAR
                ISOByte = 126 '~
            Case "NG" ' NIGERIA
                ISOByte = 126 '~
            Case "PG" ' PAPUA NEW GUINEA
                ISOByte = 126 '~
            Case "SG" ' SINGAPORE
                ISOByte = 126 '~
            Case "TG" ' TOGO
                ISOByte = 126 '~
            Case "UG" ' UGANDA
                ISOByte = 126 '~
            Case "VG" ' VIRGIN ISLANDS (BRITISH)
                ISOByte = 126 '~
            Case "AF" ' AFGHANISTAN
                ISOByte = 126 '~
            Case "BF" ' BURKINA FASO
                ISOByte = 126 '~
            Case "CF" ' CENTRAL AFRICAN REPUBLIC
                ISOByte = 126 '~
            Case "GF" ' GUIANA (FRENCH)
                ISOByte = 126 '~
            Case "NF" ' NORFOLK ISLAND
                ISOByte = 126 '~
            Case "PF" ' POLYNESIA (FRENCH)
                ISOByte = 126 '~
            Case "TF" ' FRENCH SOUTHERN TERRITORIES
                ISOByte = 126 '~
            Case "WF" ' WALLIS & FUTUNA ISLANDS
                ISOByte = 126 '~
            Case "AE" ' UNITED ARAB EMIRATES
                ISOByte = 126 '~
            Case "KE" ' KENYA
                ISOByte = 126 '~
            Case "NE" ' NIGER
                ISOByte = 126 '~
            Case "PE" ' PERU
                ISOByte = 126 '~
            Case "RE" ' REUNION
                ISOByte = 126 '~
            Case "VE" ' VENEZUELA
                ISOByte = 126 '~
            Case "YE" ' YEMEN
                ISOByte = 126 '~
            Case "BD" ' BANGLADESH
                ISOByte = 126 '~
            Case "CD" ' CONGO (THE DEMOCRATIC REPUBLIC OF THE CONGO) (formerly ZAIRE)
                ISOByte = 126 '~
            Case "GD" ' GRENADA
                ISOByte = 126 '~
            Case "ID" ' INDONESIA
                ISOByte = 126 '~
            Case "MD" ' MOLDOVA
                ISOByte = 126 '~
            Case "SD" ' SUDAN
                ISOByte = 126 '~
            Case "TD" ' CHAD
                ISOByte = 126 '~
            Case "CC" ' COCOS (KEELING) ISLANDS
                ISOByte = 126 '~
            Case "EC" ' ECUADOR
                ISOByte = 126 '~
            Case "LC" ' SAINT LUCIA
                ISOByte = 126 '~
            Case "NC" ' NEW CALEDONIA
                ISOByte = 126 '~
            Case "SC" ' SEYCHELLES
                ISOByte = 126 '~
            Case "TC" ' TURKS & CAICOS ISLANDS
                ISOByte = 126 '~
            Case "BB" ' BARBADOS
                ISOByte = 126 '~
            Case "LB" ' LEBANON
                ISOByte = 126 '~
            Case "SB" ' SOLOMON ISLANDS
                ISOByte = 126 '~
            Case "GA" ' GABON
                ISOByte = 126 '~
            Case "LA" ' LAO PEOPLE'S DEMOCRATIC REPUBLIC (formerly LAOS)
                ISOByte = 126 '~
            Case "MA" ' MOROCCO
                ISOByte = 126 '~
            Case "NA" ' NAMIBIA
                ISOByte = 126 '~
            Case "PA" ' PANAMA
                ISOByte = 126 '~
            Case "QA" ' QATAR
                ISOByte = 126 '~
            Case "SA" ' SAUDI ARABIA
                ISOByte = 126 '~
            Case "SZ" ' SWAZILAND
                ISOByte = 126 '~
            Case "TZ" ' TANZANIA
                ISOByte = 126 '~
            Case "UZ" ' UZBEKISTAN
                ISOByte = 126 '~
            Case "GY" ' GUYANA
                ISOByte = 126 '~
            Case "KY" ' CAYMAN ISLANDS
                ISOByte = 126 '~
            Case "LY" ' LIBYA
                ISOByte = 126 '~
            Case "MY" ' MALAYSIA
                ISOByte = 126 '~
            Case "PY" ' PARAGUAY
                ISOByte = 126 '~
            Case "SY" ' SYRIA
                ISOByte = 126 '~
            Case "UY" ' URUGUAY
                ISOByte = 126 '~
            Case "CX" ' CHRISTMAS ISLAND
                ISOByte = 126 '~
            Case "MX" ' MEXICO
                ISOByte = 126 '~
            Case "AW" ' ARUBA
                ISOByte = 126 '~
            Case "BW" ' BOTSWANA
                ISOByte = 126 '~
            Case "GW" ' GUINEA-BISSAU
                ISOByte = 126 '~
            Case "KW" ' KUWAIT
                ISOByte = 126 '~
            Case "MW" ' MALAWI
                ISOByte = 126 '~
            Case "PW" ' PALAU
                ISOByte = 126 '~
            Case "PR" ' PUERTO RICO
                ISOByte = 126 '~
            Case "SR" ' SURINAME
                ISOByte = 126 '~
            Case "AQ" ' ANTARCTICA
                ISOByte = 126 '~
            Case "GQ" ' EQUATORIAL GUINEA
                ISOByte = 126 '~
            Case "IQ" ' IRAQ
                ISOByte = 126 '~
            Case "MQ" ' MARTINIQUE
                ISOByte = 126 '~
            Case "GP" ' GUADELOUPE
                ISOByte = 126 '~
            Case "JP" ' JAPAN
                ISOByte = 126 '~
            Case "KP" ' KOREA (DEMOCRATIC PEOPLE'S REPUBLIC OF) (formerly NORTH KOREA)
                ISOByte = 126 '~
            Case "MP" ' NORTHERN MARIANA ISLANDS
                ISOByte = 126 '~
            Case "NP" ' NEPAL
                ISOByte = 126 '~
            Case "TP" ' EAST TIMOR
                ISOByte = 126 '~
            Case "AO" ' ANGOLA
                ISOByte = 126 '~
            Case "BO" ' BOLIVIA
                ISOByte = 126 '~
            Case "CO" ' COLOMBIA
                ISOByte = 126 '~
            Case "DO" ' DOMINICAN REPUBLIC
                ISOByte = 126 '~
            Case "FO" ' FAROE ISLANDS
                ISOByte = 126 '~
            Case "IO" ' BRITISH INDIAN OCEAN TERRITORY
                ISOByte = 126 '~
            Case "JO" ' JORDAN
                ISOByte = 126 '~
            Case "MO" ' MACAO/ CHINA
                ISOByte = 126 '~
            Case "SO" ' SOMALIA
                ISOByte = 126 '~
            Case "TO" ' TONGA
                ISOByte = 126 '~
            ' AN, TP and YU are still matched here. Any stored data carrying them keeps resolving
            ' to 126 or, for YU, to 101 ('e'). Removing a line changes that code's result to 33.
            Case "AN" ' NETHERLANDS ANTILLES
                ISOByte = 126 '~
            Case "BN" ' BRUNEI (DARUSSALAM)
                ISOByte = 126 '~
            Case "CN" ' CHINA
                ISOByte = 126 '~
            Case "GN" ' GUINEA
                ISOByte = 126 '~
            Case "HN" ' HONDURAS
                ISOByte = 126 '~
            Case "KN" ' SAINT KITTS AND NEVIS
                ISOByte = 126 '~
            Case "MN" ' MONGOLIA
                ISOByte = 126 '~
            Case "PN" ' PITCAIRN
                ISOByte = 126 '~
            Case "SN" ' SENEGAL
                ISOByte = 126 '~
            Case "TN" ' TUNISIA
                ISOByte = 126 '~
            Case "VN" ' VIET NAM
                ISOByte = 126 '~
            Case "BM" ' BERMUDA
                ISOByte = 126 '~
            Case "CM" ' CAMEROON
                ISOByte = 126 '~
            Case "DM" ' DOMINICA
                ISOByte = 126 '~
            Case "FM" ' MICRONESIA (FEDERATED STATES OF)
                ISOByte = 126 '~
            Case "GM" ' GAMBIA
                ISOByte = 126 '~
            Case "HM" ' HEARD AND MCDONALD ISLANDS
                ISOByte = 126 '~
            Case "JM" ' JAMAICA
                ISOByte = 126 '~
            Case "KM" ' COMOROS
                ISOByte = 126 '~
            Case "MM" ' MYANMAR (formerly BURMA)
                ISOByte = 126 '~
            Case "OM" ' OMAN
                ISOByte = 126 '~
            Case "PM" ' SAINT PIERRE AND MIQUELON
                ISOByte = 126 '~
            Case "TM" ' TURKMENISTAN
                ISOByte = 126 '~
            Case "UM" ' MINOR OUTLYING ISLANDS (UNITED STATES)
                ISOByte = 126 '~
            Case "ZM" ' ZAMBIA
                ISOByte = 126 '~
            Case "AL" ' ALBANIA
                ISOByte = 126 '~
            Case "CL" ' CHILE
                ISOByte = 126 '~
            Case "GL" ' GREENLAND
                ISOByte = 126 '~
            Case "IL" ' ISRAEL
                ISOByte = 126 '~
            Case "ML" ' MALI
                ISOByte = 126 '~
            Case "SL" ' SIERRA LEONE
                ISOByte = 126 '~
            Case "CK" ' COOK ISLANDS
                ISOByte = 126 '~
            ' Catch-all for any string not listed above. It keeps the result printable and
            ' separates unknown codes (33) from known-but-shared ones (126).
            Case Else
                ISOByte = 33 '!
        End Select

    End Function

End Class
