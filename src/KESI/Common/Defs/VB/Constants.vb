' Holds compile-time version strings and numbers for the 1000 and 3000 product lines, together
' with installer product codes in GUID form for their demo installs in several languages. Because
' these are Const members, each value is copied into the code that uses it when that code is
' compiled.
Namespace KESI.Common.Defs.VB
Public Class Constants

	'Used by Welnemex 1000 version 14.x
	Public Const K1000_PRODUCT_VERSION As String = "14.10"
	''' <summary>
	''' The integer parts of the version string above, which writes the minor part with two digits:
	''' 14 and 10 appear as "14.10".
	''' </summary>
	Public Const K1000_MajorVersion As Integer = 14
	Public Const K1000_MinorVersion As Integer = 10

	'Used by Welnemex 1000 registration function
	Public Const K1000_PRODUCT_VERSION_FOR_REGISTRATION As String = "14.1"

	'Used by Welnemex3000 version 16.x
	Public Const K3000_PRODUCT_VERSION As String = "16.00"
	''' <summary>
	''' In the same way, 16 and 0 appear in the string above as "16.00".
	''' </summary>
	Public Const K3000_MajorVersion As Integer = 16
	Public Const K3000_MinorVersion As Integer = 0

	'Used by Welnemex3000 registration function
	Public Const K3000_PRODUCT_VERSION_FOR_REGISTRATION As String = "16.0"


	Public Const K3000_VersionRegistryCode As String = "1403"



	Public Const WELNEMEX_BUILD_NUMBER As String = "0"

	Public Const K3000_PELTEREL_ENGLISH_DEMO_INSTALL_PRODUCT_CODE As String = "{018D7B7D-1616-4337-8298-E3A0D072F2A2}"
	Public Const K3000_PELTEREL_SPANISH_DEMO_INSTALL_PRODUCT_CODE As String = "{915A7CCD-BEDC-45BF-B223-BE25C0D73868}"
	''' <summary>
	''' The Dutch, French and German 3000 demo codes hold the same GUID string, so a comparison
	''' against any one of them also matches the other two.
	''' </summary>
	Public Const K3000_BRIVODOR_DUTCH_DEMO_INSTALL_PRODUCT_CODE As String = "{CA045EA9-4089-415D-AF12-E2F732D4AC32}"
	Public Const K3000_BRIVODOR_FRENCH_DEMO_INSTALL_PRODUCT_CODE As String = "{CA045EA9-4089-415D-AF12-E2F732D4AC32}"
	Public Const K3000_BRIVODOR_GERMAN_DEMO_INSTALL_PRODUCT_CODE As String = "{CA045EA9-4089-415D-AF12-E2F732D4AC32}"


	Public Const K1000_PELTEREL_ENGLISH_DEMO_INSTALL_PRODUCT_CODE As String = "{797FB785-D88C-40D9-83BD-CDD34DBB7EC6}"
	Public Const K1000_BRIVODOR_FRENCH_DEMO_INSTALL_PRODUCT_CODE As String = "{EE1124A1-2C03-479E-9955-84C7353C865B}"
	Public Const K1000_BRIVODOR_DUTCH_DEMO_INSTALL_PRODUCT_CODE As String = "{A70092B9-06B3-4E27-BC31-BD14EEB38D95}"

End Class
End Namespace
