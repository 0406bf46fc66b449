' Opens five report tables (ReportExtraColumnP, M, Q, R and W from AppState) through one retry
' pattern repeated in each method. Each method clears its module-level area field, then calls
' TryLockFileForAppend or TryLockFileForRead in a loop, choosing between them by comparing a with
' resource string 70, and keeps looping while that call returns True. Repeated True results are
' counted against _maxFailures; past that limit the method logs, then either asks the user to
' retry or quit (c True) or gives up with False (c False). Once the loop ends it sets the active
' index order through the Apollo API and returns True, while any exception closes the area if one
' was recorded and returns False.
Imports AmountTools
Imports QuickMastro
Imports Resources2
Imports SessionState
Namespace Data
Partial Module BatchRunner
	
	''' <summary>
	''' Returns True only when the lock loop ends and the order is set without an exception; returns
	''' False when c is False and the failure limit is passed, or when anything throws.
	''' </summary>
	Public Function OpenReportExtraColumnPTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
		
		Try
			
			' Zero means no area; it is cleared first so that a value left by an earlier call
			' cannot make the Catch block close something this call did not set.
			ReportExtraColumnPArea = 0
			' Counts True results from the lock call in a row; it is reset each time the limit is
			' reported, so the limit applies to each round of retries rather than to the whole
			' wait.
			Dim attempts As Integer = 0
			' The value of a picks the lock mode: a match with resource string 70 takes the append
			' path, and any other string takes the read path.
			If a = StringTable.GetString2(70) Then
				
				' The loop repeats while the call returns True and ends on the first False; this
				' loop adds no wait between tries, so the limit counts calls, not time.
				Do While TryLockFileForAppend(AppState.ReportExtraColumnP, ReportExtraColumnPArea, StringTable.GetString2(1265004), "", 0)
					
					attempts += 1
					' With _maxFailures of 3, the fourth True result crosses the limit; after a
					' Retry the counter starts again from zero, so the next prompt comes after
					' four more.
					If attempts > _maxFailures Then
						
						' The table path and the limit are logged before any prompt, on both the
						' interactive and the silent path.
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnP & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						' c chooses between asking the user and failing quietly; Retry simply
						' falls through and lets the loop call the lock again.
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnP, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								' Cancel closes every open area before exiting the application.
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							' Silent callers get False at once; the area field keeps whatever the
							' lock call left in it, since only the Catch block resets it.
							Return False
						End If
						
					End If
					
				Loop 
				
			Else
				
				' Read path: same counting, logging and prompting as the append path above, with
				' only the lock call differing.
				Do While TryLockFileForRead(AppState.ReportExtraColumnP, ReportExtraColumnPArea, StringTable.GetString2(1265004), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnP & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnP, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
								
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			End If
			
			' Runs only after the lock loop ends; sx_TagArea looks up the order number of the tag
			' named by resource string 30350 and sx_SetOrder makes it the active order. If this
			' throws, the Catch block still closes the area.
			Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
			
		Catch ex As Exception
			
			' Only an area value above zero is closed; sx_Close takes no area argument, so it acts
			' on whichever area the Apollo API treats as current at that point.
			If ReportExtraColumnPArea > 0 Then
				
				Call Apollo.ApolloAPI.sx_Close()
				ReportExtraColumnPArea = 0
			End If
			
			' The exception is swallowed here; the caller sees only False, with no log entry.
			Return False
			
		End Try
		
		Return True
		
	End Function
	''' <summary>
	''' Same steps as OpenReportExtraColumnPTable, for ReportExtraColumnM with SecondCursor4.
	''' </summary>
	Public Function OpenReportExtraColumnMTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
		
		Try
			
			SecondCursor4 = 0
			Dim attempts As Integer = 0
			' As in OpenReportExtraColumnPTable, a decides the lock mode; the resource string
			' passed to the lock call is 1265014 here, distinct from the P table's.
			If a = StringTable.GetString2(70) Then
				
				Do While TryLockFileForAppend(AppState.ReportExtraColumnM, SecondCursor4, StringTable.GetString2(1265014), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnM & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnM, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			Else
				
				Do While TryLockFileForRead(AppState.ReportExtraColumnM, SecondCursor4, StringTable.GetString2(1265014), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnM & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnM, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
								
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			End If
			
			' Uses the same tag name as the other four tables, resource string 30350.
			Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
			
		Catch ex As Exception
			
			If SecondCursor4 > 0 Then
				
				Call Apollo.ApolloAPI.sx_Close()
				SecondCursor4 = 0
			End If
			
			Return False
			
		End Try
		
		Return True
		
	End Function
	''' <summary>
	''' Same steps as OpenReportExtraColumnPTable, for ReportExtraColumnQ with FourthCursor.
	''' </summary>
	Public Function OpenReportExtraColumnQTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
		
		Try
			
			FourthCursor = 0
			Dim attempts As Integer = 0
			If a = StringTable.GetString2(70) Then
				
				' Each table passes its own resource string to the lock call (1265024 here), while
				' the log and prompt text, resource strings 1264684 and 1264562, is shared by all
				' five methods.
				Do While TryLockFileForAppend(AppState.ReportExtraColumnQ, FourthCursor, StringTable.GetString2(1265024), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnQ & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnQ, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			Else
				
				Do While TryLockFileForRead(AppState.ReportExtraColumnQ, FourthCursor, StringTable.GetString2(1265024), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnQ & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnQ, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
								
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			End If
			
			Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
			
		Catch ex As Exception
			
			' FourthCursor is reset to zero after closing so that a later call does not see a
			' stale area.
			If FourthCursor > 0 Then
				
				Call Apollo.ApolloAPI.sx_Close()
				FourthCursor = 0
			End If
			
			Return False
			
		End Try
		
		Return True
		
	End Function
	''' <summary>
	''' Same steps as OpenReportExtraColumnPTable, for ReportExtraColumnR with ReportExtraColumnRArea.
	''' </summary>
	Public Function OpenReportExtraColumnRTable(Optional a As String = "", Optional c As Boolean = True) As Boolean
		
		Try
			
			ReportExtraColumnRArea = 0
			Dim attempts As Integer = 0
			If a = StringTable.GetString2(70) Then
				
				Do While TryLockFileForAppend(AppState.ReportExtraColumnR, ReportExtraColumnRArea, StringTable.GetString2(1265034), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnR & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnR, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			Else
				
				Do While TryLockFileForRead(AppState.ReportExtraColumnR, ReportExtraColumnRArea, StringTable.GetString2(1265034), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnR & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnR, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			End If
			
			Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
			
		Catch ex As Exception
			
			' If the failure happens before the lock call sets the field, it stays at zero and
			' nothing is closed.
			If ReportExtraColumnRArea > 0 Then
				
				Call Apollo.ApolloAPI.sx_Close()
				ReportExtraColumnRArea = 0
			End If
			
			Return False
			
		End Try
		
		Return True
		
	End Function
	''' <summary>
	''' Same steps as OpenReportExtraColumnPTable, for ReportExtraColumnW with Setting43.
	''' </summary>
	Public Function ProcessFifthQueue(Optional a As String = "", Optional c As Boolean = True) As Boolean
		
		Try
			
			' Setting43 holds the area for the ReportExtraColumnW table; it is cleared here just
			' like the area fields of the other four methods.
			Setting43 = 0
			Dim attempts As Integer = 0
			If a = StringTable.GetString2(70) Then
				
				Do While TryLockFileForAppend(AppState.ReportExtraColumnW, Setting43, StringTable.GetString2(1265044), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			Else
				
				' With c left at its default True, this loop ends only on a False from the lock
				' call, an exception, or the user choosing Cancel.
				Do While TryLockFileForRead(AppState.ReportExtraColumnW, Setting43, StringTable.GetString2(1265044), "", 0)
					
					attempts += 1
					If attempts > _maxFailures Then
						
						Call AppHelpers.WriteLog(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW & StringTable.GetString2(1264562) & _maxFailures.ToString() & Environment.NewLine, True, "")
						attempts = 0
						
						If c Then
							If MsgBoxOverrides.MsgBox(StringTable.GetString2(1264684) & AppState.ReportExtraColumnW, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
								
								Call Apollo.ApolloAPI.sx_CloseAll()
								Call AppHelpers.ExitApplication(False, "")
								
							End If
						Else
							Return False
						End If
						
					End If
					
				Loop 
				
			End If
			
			Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
			
		Catch ex As Exception
			
			If Setting43 > 0 Then
				
				Call Apollo.ApolloAPI.sx_Close()
				Setting43 = 0
			End If
			
			Return False
			
		End Try
		
		' True means the W table's lock loop finished and its order was set without an exception.
		Return True
		
	End Function
End Module
End Namespace
