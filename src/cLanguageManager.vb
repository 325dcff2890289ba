Imports System.Text
Imports System.Globalization
Imports System.Resources

''' <summary>
''' Chooses one of two resource sets, English or German, for interface text, with precedence forced
''' language, then the saved setting, then the system culture.
''' </summary>
Public Class cLanguageManager
	''' <summary>
	''' Holding the current resource manager according to the current setting
	''' </summary>
	Friend Shared rm As ResourceManager
	''' <summary>
	''' Holding the current culture info
	''' </summary>
	''' <remarks>Can be used to create resource managers for translation sets</remarks>
	Private Shared Property CultureInfo() As CultureInfo
	''' <summary>
	''' Holding the currently set language 
	''' </summary>
	Private Shared setLanguage As String = ""
	''' <summary>
	''' Holding the system language
	''' </summary>
	Friend Shared SystemLanguage As String = ""
	''' <summary>
	''' Holding a language if the language is forced
	''' </summary>
	Private Shared forcedLanguage As String = ""
	''' <summary>
	''' Standard language in the application
	''' </summary>
	Private Const standardLanguage As String = "EN"
	''' <summary>
	''' All valid languages
	''' </summary>
	Friend Shared validLanguages() As String = {standardLanguage, "DE"}
	''' <summary>
	''' All valid languages in full text
	''' </summary>
	Friend Shared validLanguagesFull() As String = {"English", "Deutsch"}
	''' <summary>
	''' SYSTEM Language
	''' </summary>
	Private Const Setting_SYSTEM_Language As String = "SYSTEM"

	Shared Sub New()
		' The first two letters of the current culture name, upper-cased; "de-AT" gives "DE",
		' "fr-FR" gives "FR", which later falls back to English.
		SystemLanguage = Globalization.CultureInfo.CurrentCulture.ToString.ToUpper.Substring(0, 2)
		LanguageSettingInternally()
	End Sub

	''' <summary>
	''' Must run again after any change to the forced language or the saved setting, or rm keeps
	''' serving the old language.
	''' </summary>
	Private Shared Sub LanguageSettingInternally()
		'Searching if a language is set
		'Forced language
		If forcedLanguage <> "" Then
			SetResourceManager(forcedLanguage)
		Else
			'see if the language is set to Language_SYSTEM
			If My.Settings.Language = cLanguageManager.Setting_SYSTEM_Language Then
				SetResourceManager(SystemLanguage)
			Else
				SetResourceManager(My.Settings.Language)
			End If
		End If
	End Sub

	Public Shared Sub ReloadSetting()
		LanguageSettingInternally()
	End Sub

	''' <summary>
	''' Force Language to be a specific language
	''' </summary>
	''' <param name="language">The language: e.g. EN for English</param>
	''' <remarks>This setting is not persistent : It takes long runtime settings to clear. In addition, sub dialogs might get a forced language from their parent dialog !</remarks>
	Public Shared Property ForceLanguage(ByVal language As String)
		Get
			Return forcedLanguage
		End Get
		Set(ByVal value)
			forcedLanguage = language
			LanguageSettingInternally()
		End Set
	End Property

	''' <summary>
	''' Remove a forced language and go back to the saved language setting
	''' </summary>
	Public Shared Sub RemoveForcedLanguage()
		forcedLanguage = ""
		LanguageSettingInternally()
	End Sub

	''' <summary>
	''' This is the mechanism that does the setting of the language. Make sure it is a valid language
	''' </summary>
	Private Shared Sub SetResourceManager(ByVal language As String)
		' Only "DE" picks German. Any other code, including an empty one, picks English, so
		' setLanguage is always "EN" or "DE" afterwards.
		If language = "DE" Then
			rm = My.Resources.Deutsch.ResourceManager
			setLanguage = language
		Else
			'standard language is English
			rm = My.Resources.English.ResourceManager
			setLanguage = standardLanguage
		End If
	End Sub


	''' <summary>
	''' Tell everybody what we are really using
	''' </summary>
	Public Shared ReadOnly Property GetSetLanguage() As String
		Get
			Return setLanguage
		End Get
	End Property


	''' <summary>
	''' Given a string value as a reference gets the resource string and allows optionally a forced language
	''' </summary>
	''' <param name="strValue">The reference string</param>
	''' <returns>The string in the language set.</returns>
	''' <remarks>This is the core functionality</remarks>
	Public Shared Function getRMValue(ByVal strValue As String, Optional ByRef forcedLanguage As String = "") As String
		Dim eintrag As String = ""
		Dim saveCurrentSettingLanguage As String = ""
		'See if another language is forced if yes store the current setting and set language 
		If forcedLanguage <> "" Then
			' Switches the shared manager only for this call. The previous language is saved here
			' and restored below, so the global setting is unchanged on return.
			If forcedLanguage <> setLanguage Then
				saveCurrentSettingLanguage = setLanguage
				SetResourceManager(forcedLanguage)
			End If
		End If


		eintrag = rm.GetString(strValue)

		' GetString returns Nothing for an unknown key, and in Visual Basic Nothing equals "", so
		' missing keys also give the marker text.
		If eintrag = "" Then
			eintrag = "STRING NOT FOUND"
		End If

		'Reset if forced language (=current language not equal to current setting) was called
		If saveCurrentSettingLanguage <> "" Then
			SetResourceManager(saveCurrentSettingLanguage)
		End If

		Return eintrag

	End Function

	''' <summary>
	''' Handles resource strings that are filled in with string paraemters
	''' </summary>
	''' <param name="strValue">The resource line, that is taken</param>
	''' <param name="arguments">The values that are given</param>
	''' <param name="forcedLanguage">Language to be forced, coded according to ISO-639-1 (2 letter Code)</param>
	''' <returns>A formatted string</returns>
	Public Shared Function getRMValue(ByVal strValue As String, ByRef arguments() As String, Optional ByRef forcedLanguage As String = "") As Object
		'Maintain here
		Dim eintrag As Object = ""
		' Only keys listed here are formatted. Any other key returns "" without touching the
		' resources.
		Select Case strValue
			Case "Ribbon_MoveMail"
				eintrag = String.Format(getRMValue(strValue, forcedLanguage), arguments)
		End Select
		Return eintrag
	End Function

End Class
