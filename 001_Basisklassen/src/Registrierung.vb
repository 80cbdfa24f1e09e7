' Reads, writes, checks and deletes registry keys and values under SOFTWARE\TorreVo or
' SOFTWARE\Microsoft in one of four hives, turning every failure into a False or empty-string
' result plus a Fehlermeldung report. Each public method first writes the hive name into the
' Gruppe field of all four shared RegistryGruppe fields. It then asks the private GruppeZuordnen
' to map that field's own Gruppe to a hive root, and builds a backslash path from product name,
' version and optional key name. The path is opened, created or deleted relative to that root.
' Keys must exist before WertEintragen can write into them, so NeuerKey has to run first.
Imports Microsoft.Win32.Registry
Imports Microsoft.Win32

''' <summary>
''' Entry point for registry access. Use the shared fields, e.g.
''' Registrierung.LocalMachine.TorreVo.WertLesen(...), so the hive follows from which field the
''' call goes through.
''' </summary>
Public Class Registrierung
	''' <summary>
	''' Tells whether a key, or one value inside it, exists below a caller-given hive root and
	''' prefix. Returns False on a Nothing root, a missing key, a missing value or any exception,
	''' and True only when everything asked for is found.
	''' </summary>
	Private Shared Function _WertVorhanden(ByVal RegistryGruppe As RegistryKey, _
	                                       ByVal Bereich As String, _
	                                       ByVal ProduktName As String, _
	                                       ByVal Version As String, _
	                                       ByVal Schlüssel As String, _
	                                       ByVal Eintrag As String) As Boolean

		Try
			' Refills the four TorreVo Gruppe strings, the same step every public method starts
			' with, so the shared fields carry their hive names even if this helper is the first
			' thing called.
			Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
			Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
			Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
			Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

			' The _Microsoft caller passes whatever GruppeZuordnen gave back, which is Nothing for
			' an unknown Gruppe.
			If IsNothing(RegistryGruppe) Then Return False

			Dim RegKey As String
			' An empty Schlüssel stops the path at the version level. For example, Bereich "A",
			' ProduktName "App", Version "2" and Schlüssel "" give A\App\2.
			If Schlüssel = "" Then
				RegKey = Bereich & "\" & ProduktName & "\" & Version
			Else
				RegKey = Bereich & "\" & ProduktName & "\" & Version & "\" & Schlüssel
			End If

			Dim RegSubKey As RegistryKey
			' Opens read-only. A missing key comes back as Nothing, not as an exception.
			RegSubKey = RegistryGruppe.OpenSubKey(RegKey)
			If IsNothing(RegSubKey) Then Return False

			' With no value name given, the existence of the key alone is the answer.
			If Eintrag = "" Then Return True

			Dim obj As Object = RegSubKey.GetValue(Eintrag)
			If IsNothing(RegSubKey.GetValue(Eintrag)) Then Return False

			Return True

		Catch ex As Exception
			' Any registry error is reported and counted as not present, so callers cannot tell
			' "missing" from "failed".
			Fehlermeldung(ex, "Registrierung", "WertVorhanden")
			Return False
		End Try
	End Function

	''' <summary>
	''' The four hive entry points. Their Gruppe strings stay Nothing until a method on any of them
	''' has run once, and every method call then rewrites all four.
	''' </summary>
	Public Shared CurrentUser As RegistryGruppe
	Public Shared LocalMachine As RegistryGruppe
	Public Shared CurrentConfig As RegistryGruppe
	Public Shared ClassesRoot As RegistryGruppe

	''' <summary>
	''' Bundles the two path families (TorreVo and Microsoft) for one hive. Which hive is meant
	''' lives only in the nested Gruppe strings.
	''' </summary>
	Public Structure RegistryGruppe
		Public TorreVo As _TorreVo
		Public Microsoft As _Microsoft

		''' <summary>
		''' Operations under
		''' SOFTWARE\TorreVo\&lt;ProduktName&gt;\&lt;Version&gt;[\&lt;Schlüssel&gt;] in the hive
		''' named by Gruppe.
		''' </summary>
		Public Structure _TorreVo
			''' <summary>
			''' Hive name that GruppeZuordnen maps to a root key. Only the four strings CurrentUser,
			''' LocalMachine, CurrentConfig and ClassesRoot are accepted.
			''' </summary>
			Public Gruppe As String
			''' <summary>
			''' Writes Wert as a string value (REG_SZ) named Eintrag. The target key must already
			''' exist, because it is opened, not created.
			''' </summary>
			Public Function WertEintragen(ByVal ProduktName As String, _
			                              ByVal Version As String, _
			                              ByVal Schlüssel As String, _
			                              ByVal Eintrag As String, _
			                              ByVal Wert As String) As Boolean

				' The four assignments are made before GruppeZuordnen reads Gruppe. A call made
				' through, for example, Registrierung.LocalMachine.TorreVo therefore finds its own
				' Gruppe set to "LocalMachine".
				Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
				Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
				Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
				Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

				Try
					Dim RegKey As String
					Dim MyReg As RegistryKey
					Dim ZielKey As RegistryKey
					' A Nothing root means Gruppe was not one of the four known names, and the
					' internal error has already been reported.
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					' Schlüssel is always appended here, unlike in the reading methods, which drop
					' it when it is empty.
					RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
					' The second argument opens the key writable. A missing key gives Nothing and
					' leads to the message below.
					ZielKey = MyReg.OpenSubKey(RegKey, True)
					If IsNothing(ZielKey) Then
						Fehlermeldung(MyReg.Name & ": Schlüssel " & RegKey & " kann nicht geöffnet werden.", "Registrierung", "Werteintragen")
						Return False
					End If
					Try
						' An existing value of the same name is overwritten and stored as string
						' kind, whatever kind it had before.
						ZielKey.SetValue(Eintrag, Wert, RegistryValueKind.String)
					Finally
						' The handle is closed whether SetValue succeeds or throws.
						ZielKey.Close()
					End Try
					Return True
				Catch ex As UnauthorizedAccessException
					Fehlermeldung(ex, "Registrierung", "WertEintragen", "UnerlaubterZugriff", Schlüssel)
				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertEintragen")
					Return False
				End Try
			End Function

			''' <summary>
			''' Returns the value converted with ToString, or "" when the hive, key or value is
			''' missing or anything throws. An empty stored string is therefore indistinguishable
			''' from failure.
			''' </summary>
			Public Function WertLesen(ByVal ProduktName As String, _
			                          ByVal Version As String, _
			                          ByVal Schlüssel As String, _
			                          ByVal Eintrag As String) As String

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return ""

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
					Else
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
					End If
					' Read-only open. Schlüssel is left out of the path when empty, so "" reads
					' from the version key itself.
					SubReg = MyReg.OpenSubKey(RegKey)
					If IsNothing(SubReg) Then
						Fehlermeldung("Der Schlüssel " & RegKey & _
						              " konnte in der Registry in '" & Gruppe & "' nicht gefunden werden.")
						Return ""
					End If

					Dim obj As Object = SubReg.GetValue(Eintrag)
					' The key is closed before the value is examined. obj already holds the read
					' result, so nothing more is read from the key after this.
					SubReg.Close()
					' A missing value is reported with the hive name and the full path, then
					' mapped to "".
					If IsNothing(obj) Then
						Fehlermeldung("Registry: Der Wert " & Eintrag & " kann in " & _
						              Gruppe & " - " & RegKey & " nicht gefunden werden.")
						Return ""
					End If
					Return obj.ToString

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertLesen")
					Return ""
				End Try
			End Function

			''' <summary>
			''' Removes the value Eintrag from the key. Returns False without a message when the key
			''' is missing, and returns True when the value was already absent.
			''' </summary>
			Public Function WertLöschen(ByVal ProduktName As String, _
			                            ByVal Version As String, _
			                            ByVal Schlüssel As String, _
			                            ByVal Eintrag As String) As Boolean

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
					Else
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
					End If
					' Opened writable because DeleteValue needs write access.
					SubReg = MyReg.OpenSubKey(RegKey, True)

					' A missing key ends silently with False, while a failed delete goes through
					' the catch and its report.
					If IsNothing(SubReg) Then Return False

					' With False as the second argument, DeleteValue does not throw when the value
					' does not exist, so a repeated delete still returns True.
					SubReg.DeleteValue(Eintrag, False)
					SubReg.Close()

					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertLöschen")
					Return False
				End Try
			End Function

			''' <summary>
			''' Same rules as Registrierung._WertVorhanden, with the path built under
			''' SOFTWARE\TorreVo.
			''' </summary>
			Public Function WertVorhanden(ByVal ProduktName As String, _
			                              ByVal Version As String, _
			                              ByVal Schlüssel As String, _
			                              ByVal Eintrag As String) As Boolean

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
					Else
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
					End If
					SubReg = MyReg.OpenSubKey(RegKey)

					If IsNothing(SubReg) Then Return False
					' An empty Eintrag means only the key is checked.
					If Eintrag = "" Then Return True

					Dim obj As Object = SubReg.GetValue(Eintrag)
					If IsNothing(SubReg.GetValue(Eintrag)) Then Return False

					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertVorhanden")
					Return False
				End Try
			End Function

			''' <summary>
			''' Checks only that a key exists. The path depth follows the optional arguments: both
			''' empty gives SOFTWARE\TorreVo\&lt;ProduktName&gt;, an empty Schlüssel adds the
			''' version level, otherwise both levels are added.
			''' </summary>
			Public Function KeyVorhanden(ByVal ProduktName As String, _
			                             Optional ByVal Version As String = "", _
			                             Optional ByVal Schlüssel As String = "") As Boolean

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					' And evaluates both sides. Only the two-empty case stops at the product
					' level; a Version with an empty Schlüssel takes the middle branch.
					If Schlüssel = "" And Version = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProduktName
					ElseIf Schlüssel = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
					Else
						RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
					End If

					SubReg = MyReg.OpenSubKey(RegKey)
					If IsNothing(SubReg) Then Return False
					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertVorhanden")
					Return False
				End Try
			End Function

			''' <summary>
			''' Returns, as a string, the numerically largest subkey name below the given path.
			''' Returns String.Empty when the key is missing, has no subkeys, only "0", or a name
			''' CInt cannot convert.
			''' </summary>
			Public Function HöchsteVersion(ByVal ProduktName As String, Optional ByVal Version As String = "", Optional ByVal Schlüssel As String = "") As String

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim MyReg As RegistryKey

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return String.Empty

					' KeyVorhanden sets Gruppe again and repeats the hive lookup, so the key is
					' known to exist before it is opened below.
					If KeyVorhanden(ProduktName, Version, Schlüssel) Then
						Dim RegKey As String
						If Schlüssel = "" And Version = "" Then
							RegKey = "SOFTWARE\TorreVo\" & ProduktName
						ElseIf Schlüssel = "" Then
							RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
						Else
							RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version & "\" & Schlüssel
						End If

						' Höchste Versionsnummer laden:
						Dim VersionKey As RegistryKey = MyReg.OpenSubKey(RegKey)
						' The handle is closed right after the subkey names are copied out, and
						' only those names are used afterwards.
						Dim sa() As String = VersionKey.GetSubKeyNames
						VersionKey.Close()

						' The String variable starts as "0". The comparison below turns it back
						' into a number on each pass.
						Dim Höchste As String = 0
						For Each nummer As String In sa
							' A numeric comparison, not a text one. For the subkeys "2", "10" and
							' "9": 2 > 0 keeps "2", 10 > 2 keeps "10", and 9 > 10 fails, so "10"
							' is returned. A non-numeric name throws here and ends in the catch.
							If CInt(nummer) > Höchste Then
								Höchste = nummer
							End If
						Next

						' Still "0" means no subkey was larger than zero, which includes the empty
						' list.
						If Höchste = 0 Then Return String.Empty

						Return Höchste

					End If

					Return String.Empty

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertVorhanden")
					Return String.Empty
				End Try

			End Function

			''' <summary>
			''' True when SOFTWARE\TorreVo\&lt;ProduktName&gt;\&lt;Version&gt; can be opened. No
			''' value inside it is inspected.
			''' </summary>
			Public Function ProgrammIstInstalliert(ByVal ProduktName As String, _
			                                       ByVal Version As String) As Boolean

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then
						Return False
					End If
					' Always exactly two levels. Unlike KeyVorhanden, there is no product-only
					' form.
					RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version
					SubReg = MyReg.OpenSubKey(RegKey)
					If IsNothing(SubReg) Then
						Return False
					End If
					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "ProgrammIstInstalliert")
					Return False
				End Try
			End Function

			''' <summary>
			''' Creates the key, together with any missing parent keys, so that WertEintragen can
			''' later open it. Succeeds as well when the key already exists.
			''' </summary>
			Public Function NeuerKey(ByVal ProgrammName As String, _
			                         ByVal Version As String, _
			                         ByVal Schlüssel As String) As Boolean

				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"

					Dim MeinReg As RegistryKey
					Dim RegKey As String

					MeinReg = GruppeZuordnen()
					If IsNothing(MeinReg) Then Return False

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\TorreVo\" & ProgrammName & "\" & Version
					Else
						RegKey = "SOFTWARE\TorreVo\" & ProgrammName & "\" & Version & "\" & Schlüssel
					End If

					' CreateSubKey opens an existing key instead of failing, which makes repeated
					' calls harmless.
					Dim NeuerSubKey As RegistryKey = MeinReg.CreateSubKey(RegKey)
					' Only the handle is released. The created key stays in the registry.
					If Not IsNothing(NeuerSubKey) Then NeuerSubKey.Close()
					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "NeuerKey")
					Return False
				End Try
			End Function

			''' <summary>
			''' Deletes SOFTWARE\TorreVo\&lt;ProduktName&gt;\&lt;Version&gt; with all subkeys and
			''' values, then reopens the path to confirm it is gone.
			''' </summary>
			Public Function KeyLöschen(ByVal ProduktName As String, _
			                           ByVal Version As String) As Boolean
				Try
					Registrierung.CurrentUser.TorreVo.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.TorreVo.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.TorreVo.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.TorreVo.Gruppe = "ClassesRoot"


					Dim MyReg As RegistryKey
					Dim RegKey As String

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					RegKey = "SOFTWARE\TorreVo\" & ProduktName & "\" & Version

					' DeleteSubKeyTree throws when the key does not exist. That lands in the outer
					' catch, so deleting an absent product reports an error and returns False.
					MyReg.DeleteSubKeyTree(RegKey)

					' Testen, ob es gelöscht wurde:
					Try
						Dim subReg As RegistryKey
						' Nothing here confirms the deletion and returns True. A key that still
						' opens falls through to the function's default result, False.
						subReg = MyReg.OpenSubKey(RegKey)
						If IsNothing(subReg) Then Return True
					Catch
						Return False
					End Try


				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "ProgrammIstInstalliert")
					Return False
				End Try

			End Function

			''' <summary>
			''' Maps Gruppe to the matching root key, and every public method relies on it. Any
			''' other string, including Nothing, is reported internally and yields Nothing, which
			''' callers turn into False or "".
			''' </summary>
			Private Function GruppeZuordnen() As RegistryKey
				Select Case Gruppe
					Case "CurrentUser"
						Return Registry.CurrentUser
					Case "LocalMachine"
						Return Registry.LocalMachine
					Case "CurrentConfig"
						Return Registry.CurrentConfig
					Case "ClassesRoot"
						Return Registry.ClassesRoot
					Case Else
						FehlermeldungIntern("Die Reg-Gruppe wurde nicht festgelegt.", "Registrierung", "GruppeZuordnen")
						Return Nothing
				End Select
			End Function
		End Structure

		''' <summary>
		''' Mirrors _TorreVo under SOFTWARE\Microsoft and has the same Gruppe rule. There is no
		''' WertLöschen, KeyVorhanden or HöchsteVersion here.
		''' </summary>
		Public Structure _Microsoft
			''' <summary>
			''' Same meaning as _TorreVo.Gruppe, but filled by the _Microsoft methods, which write
			''' only the Microsoft fields of the four shared hives.
			''' </summary>
			Public Gruppe As String
			Public Function WertEintragen(ByVal ProduktName As String, _
			                              ByVal Version As String, _
			                              ByVal Schlüssel As String, _
			                              ByVal Eintrag As String, _
			                              ByVal Wert As String) As Boolean

				' Sets only the Microsoft Gruppe strings, so the TorreVo strings stay as they were
				' until a TorreVo method runs.
				Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
				Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
				Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
				Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

				Try
					Dim RegKey As String
					Dim MyReg As RegistryKey
					Dim ZielKey As RegistryKey
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					' Same rules as _TorreVo.WertEintragen: the key must already exist and is
					' opened writable.
					RegKey = "SOFTWARE\Microsoft\" & ProduktName & "\" & Version & "\" & Schlüssel
					ZielKey = MyReg.OpenSubKey(RegKey, True)
					If IsNothing(ZielKey) Then
						Fehlermeldung(MyReg.Name & ": Schlüssel " & RegKey & "kann nicht geöffnet werden.", "Registrierung", "Werteintragen")
						Return False
					End If
					Try
						ZielKey.SetValue(Eintrag, Wert, RegistryValueKind.String)
					Finally
						ZielKey.Close()
					End Try
					Return True
				Catch ex As UnauthorizedAccessException
					Fehlermeldung(ex, "Registrierung", "WertEintragen", "UnerlaubterZugriff", Schlüssel)
				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertEintragen")
					Return False
				End Try
			End Function

			Public Function WertLesen(ByVal ProduktName As String, _
			                          ByVal Version As String, _
			                          ByVal Schlüssel As String, _
			                          ByVal Eintrag As String) As String

				Try
					Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey
					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return ""

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\Microsoft\" & ProduktName & "\" & Version
					Else
						RegKey = "SOFTWARE\Microsoft\" & ProduktName & "\" & Version & "\" & Schlüssel
					End If
					SubReg = MyReg.OpenSubKey(RegKey)
					If IsNothing(SubReg) Then
						Fehlermeldung("Der Schlüssel " & RegKey & _
						              " konnte in der Registry in '" & Gruppe & "' nicht gefunden werden.")
						Return ""
					End If

					' Returns "" with a message when the value is missing, otherwise the value's
					' ToString, under the same empty-string rule as the TorreVo version.
					Dim obj As Object = SubReg.GetValue(Eintrag)
					If IsNothing(SubReg.GetValue(Eintrag)) Then
						Fehlermeldung("Registry: Der Wert " & Eintrag & " kann in " & _
						              Gruppe & " - " & RegKey & " nicht gefunden werden.")
						Return ""
					End If
					Return SubReg.GetValue(Eintrag).ToString

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertLesen")
					Return ""
				End Try
			End Function

			Public Function WertVorhanden(ByVal ProduktName As String, _
			                              ByVal Version As String, _
			                              ByVal Schlüssel As String, _
			                              ByVal Eintrag As String) As Boolean

				Try
					Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

					Dim MyReg As RegistryKey
					MyReg = GruppeZuordnen()

					' Hands the root from GruppeZuordnen, which may be Nothing, to the shared
					' helper. That helper builds the path from the prefix and applies the Nothing,
					' missing-key and missing-value rules.
					Return Registrierung._WertVorhanden(MyReg, "SOFTWARE\Microsoft\", ProduktName, Version, Schlüssel, Eintrag)

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "WertVorhanden")
					Return False
				End Try
			End Function

			Public Function ProgrammIstInstalliert(ByVal ProduktName As String, _
			                                       ByVal Version As String) As Boolean

				Try
					Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

					Dim RegKey As String
					Dim MyReg, SubReg As RegistryKey

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then
						Return False
					End If
					' Two fixed levels, as in the TorreVo version.
					RegKey = "SOFTWARE\Microsoft\" & ProduktName & "\" & Version
					SubReg = MyReg.OpenSubKey(RegKey)
					If IsNothing(SubReg) Then
						Return False
					End If
					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "ProgrammIstInstalliert")
					Return False
				End Try
			End Function

			Public Function NeuerKey(ByVal ProgrammName As String, _
			                         ByVal Version As String, _
			                         ByVal Schlüssel As String) As Boolean

				Try
					Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

					Dim MeinReg As RegistryKey
					Dim RegKey As String

					MeinReg = GruppeZuordnen()
					If IsNothing(MeinReg) Then Return False

					If Schlüssel = "" Then
						RegKey = "SOFTWARE\Microsoft\" & ProgrammName & "\" & Version
					Else
						RegKey = "SOFTWARE\Microsoft\" & ProgrammName & "\" & Version & "\" & Schlüssel
					End If

					' The key is created or opened, and any exception ends in the catch with
					' False.
					MeinReg.CreateSubKey(RegKey)
					Return True

				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "NeuerKey")
					Return False
				End Try
			End Function

			Public Function KeyLöschen(ByVal ProduktName As String, _
			                           ByVal Version As String) As Boolean
				Try
					Registrierung.CurrentUser.Microsoft.Gruppe = "CurrentUser"
					Registrierung.LocalMachine.Microsoft.Gruppe = "LocalMachine"
					Registrierung.CurrentConfig.Microsoft.Gruppe = "CurrentConfig"
					Registrierung.ClassesRoot.Microsoft.Gruppe = "ClassesRoot"

					Dim MyReg As RegistryKey
					Dim RegKey As String

					MyReg = GruppeZuordnen()
					If IsNothing(MyReg) Then Return False

					RegKey = "SOFTWARE\Microsoft\" & ProduktName & "\" & Version

					' Throws for a missing key, which ends in the outer catch with False. As in
					' _TorreVo.KeyLöschen, True comes only from the reopen check below.
					MyReg.DeleteSubKeyTree(RegKey)

					' Testen, ob es gelöscht wurde:
					Try
						Dim subReg As RegistryKey
						subReg = MyReg.OpenSubKey(RegKey)
						If IsNothing(subReg) Then Return True
					Catch
						Return False
					End Try


				Catch ex As Exception
					Fehlermeldung(ex, "Registrierung", "ProgrammIstInstalliert")
					Return False
				End Try

			End Function

			''' <summary>
			''' Same mapping and the same Nothing result for unknown names as
			''' _TorreVo.GruppeZuordnen, but it reads this structure's own Gruppe.
			''' </summary>
			Private Function GruppeZuordnen() As RegistryKey
				Select Case Gruppe
					Case "CurrentUser"
						Return Registry.CurrentUser
					Case "LocalMachine"
						Return Registry.LocalMachine
					Case "CurrentConfig"
						Return Registry.CurrentConfig
					Case "ClassesRoot"
						Return Registry.ClassesRoot
					Case Else
						FehlermeldungIntern("Die Reg-Gruppe wurde nicht festgelegt.", "Registrierung", "GruppeZuordnen")
						Return Nothing
				End Select
			End Function
		End Structure
	End Structure
End Class
