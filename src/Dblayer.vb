Imports System.Data.Common

''' <summary>
''' Shared data-access helpers that work on one data source passed into every call and keep no state
''' of their own. Most methods build a SQL string, bind text values through GetNewParameter, and
''' concatenate numeric keys straight into the text. Most also catch any exception, show a message
''' box and then leave the Try, so a function returns the default of its type: Nothing for tables
''' and rows, 0 for numbers, False for Boolean. GetSearchProviderData has no handler, so its errors
''' reach the caller.
''' </summary>
Public Class Dblayer

	''' <summary>
	''' Table name of the SAP project rows. GetPrioritaet and GetNextPrioritaet each take a
	''' parameter with the same name. Inside them that parameter hides this constant, so their
	''' queries run against whatever table the caller passes.
	''' </summary>
	Private Const Tabellenname As String = "T_BAUP_SAP_PROJEKTE"

#Region "Index"
	''' <summary>
	''' Returns every monthly index row, newest year and month first. The correlated subquery adds
	''' Jahresdurchschnitt, the average of all index values of that row's year, so every month of a
	''' year shows the same value. For example, months valued 100, 104 and 108 each show 104.
	''' </summary>
	Public Shared Function GetIndex(ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			Dim sql As String = "select a.* ,(select AVG(baukostenindex) from t_baup_index b where a.jahr = b.jahr) as Jahresdurchschnitt " & vbNewLine
			sql += " from t_baup_index a order by jahr desc ,monat desc"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	Public Shared Sub InsertIndex(ds As TORTERIO.XMLStructure.TORTERIODataSource, Jahr As Integer, Monat As Integer, baukostenindex As Double, Optional tabelle As Boolean = False)
		Try
			Dim sql As String = ""
			Dim strCheck As String = "select autoid from t_baup_index where jahr=" & Jahr & " and monat=" & Monat
			' The existence check decides between insert and update. A year and month pair
			' therefore holds at most one row as long as all writes go through this method.
			If ds.RunQuery(strCheck).Rows.Count = 0 Then
				sql = "insert into t_baup_index(jahr,monat,Baukostenindex) values(" & Jahr & "," & Monat & ",@bkidx)"
			Else
				If tabelle = True Then
					sql = "update  t_baup_index set Baukostenindex=@bkidx where jahr=" & Jahr & " and monat=" & Monat
				ElseIf MsgBox("Zu dem ausgewähltem Jahr und Monat gibt es bereits einen Wert." & vbNewLine & " Wollen Sie den alten Wert erstetzen?", vbQuestion + vbYesNo) = MsgBoxResult.Yes Then
					sql = "update  t_baup_index set Baukostenindex=@bkidx where jahr=" & Jahr & " and monat=" & Monat
				End If

			End If
			' An empty sql here means a row existed and the user answered No, so nothing is
			' written and no message follows.
			If sql.Length > 0 Then
				ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@bkidx", baukostenindex))
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Sub DeleteIndex(ds As TORTERIO.XMLStructure.TORTERIODataSource, autoid As Integer)
		Try
			Dim sql As String = "delete from t_baup_index where autoid=" & autoid
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	''' <summary>
	''' Largest year in the index table. On an empty table MAX returns NULL. Converting that DBNull
	''' to Integer throws, so the error box appears and 0 is returned.
	''' </summary>
	Public Shared Function GetMaxJahrIndex(ds As TORTERIO.XMLStructure.TORTERIODataSource) As Integer
		Try
			Dim sql As String = "select max(jahr) as maxjahr from t_baup_index"
			Return ds.RunQuery(sql).Rows(0).Item("maxjahr")
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetMaxMonthIndex(ds As TORTERIO.XMLStructure.TORTERIODataSource, maxjahr As String) As Integer
		Try
			Dim sql As String = "select max(monat) as maxmonat from t_baup_index where jahr=@jahr"
			Return ds.RunQuery(sql, ds.GetNewParameter("@jahr", maxjahr)).Rows(0).Item("maxmonat")
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
#End Region

#Region "Index Grunddaten"
	Public Shared Function GetIndexGrunddaten(ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			Dim sql As String = "select * from t_baup_index_grunddaten order by jahr desc"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	''' <summary>
	''' Same upsert pattern as InsertIndex, but keyed on the year alone. A second entry for an
	''' existing year replaces description and factor instead of adding a row. Both the text and the
	''' factor are bound as parameters.
	''' </summary>
	Public Shared Sub InsertIndexGrunddaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Bezeichnung As String, Jahr As Integer, Faktor As Double, Optional tabelle As Boolean = False)
		Try
			Dim sql As String = ""
			Dim strCheck As String = "select autoid from t_baup_index_grunddaten where jahr=" & Jahr
			If ds.RunQuery(strCheck).Rows.Count = 0 Then
				sql = "insert into t_baup_index_grunddaten(bezeichnung,jahr,faktor) values(@bez," & Jahr & ",@faktor)"
			Else
				If tabelle = True Then
					sql = "update  t_baup_index_grunddaten set bezeichnung=@bez,faktor=@faktor where jahr=" & Jahr
				ElseIf MsgBox("Zu dem ausgewähltem Jahr gibt es bereits einen Wert." & vbNewLine & " Wollen Sie den alten Wert erstetzen?", vbQuestion + vbYesNo) = MsgBoxResult.Yes Then
					sql = "update  t_baup_index_grunddaten set bezeichnung=@bez,faktor=@faktor where jahr=" & Jahr
				End If

			End If
			If sql.Length > 0 Then
				ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@faktor", Faktor), ds.GetNewParameter("@bez", Bezeichnung))
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Sub DeleteIndexGrunddaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, autoid As Integer)
		Try
			Dim sql As String = "delete from t_baup_index_grunddaten where autoid=" & autoid
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	''' <summary>
	''' Writes the factor only to the row or rows with the greatest year, and every earlier year
	''' keeps its factor. If several rows share that year, all of them change.
	''' </summary>
	Public Shared Sub UpdateIndexGrunddatenFaktor(ds As TORTERIO.XMLStructure.TORTERIODataSource, faktor As Double)
		Try
			Dim sql As String = "update t_baup_index_grunddaten set faktor=@faktor where jahr in (select max(jahr) from t_baup_index_grunddaten)"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@faktor", faktor))
		Catch ex As Exception
			MsgBox("Fehler beim Update. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	
	''' <summary>
	''' Counts monthly rows in the index table, not in the base-data table, for the given year. The
	''' result is the number of months with a value, and 0 means none have been entered yet.
	''' </summary>
	Public Shared Function GetIndexGrunddatenAnzahlJahr(ds As TORTERIO.XMLStructure.TORTERIODataSource, jahr As String) As Integer
		Try
			Dim sql As String = "select jahr from t_baup_index where jahr=@jahr"
			Return ds.RunQuery(sql, ds.GetNewParameter("@jahr", jahr)).Rows.Count
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Turns the yearly average index into a factor. The average is divided by 100, FormatNumber
	''' rounds it to four decimals as text, and the text is converted back to Double on return. For
	''' example, an average of 108.53 gives 1.0853, and an average of 100 gives 1.
	''' </summary>
	Public Shared Function GetIndexGrunddatenDurchschnittByJahr(ds As TORTERIO.XMLStructure.TORTERIODataSource, jahr As String) As Double
		Try
			Dim sql As String = "select avg(baukostenindex) as durchschnitt from t_baup_index where jahr=@jahr"
			Return FormatNumber(ds.RunQuery(sql, ds.GetNewParameter("@jahr", jahr)).Rows(0).Item("durchschnitt") / 100, 4)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Adds a base-data row whose factor is fixed at 1. Unlike InsertIndexGrunddaten there is no
	''' existence check, so the same year can end up twice. The year is written as a quoted literal
	''' and converted by the database.
	''' </summary>
	Public Shared Sub InsertIndexGrunddatenFaktor(ds As TORTERIO.XMLStructure.TORTERIODataSource, jahr As Integer, bezeichnung As String)
		Try
			Dim sql As String = "insert into t_baup_index_grunddaten(bezeichnung,jahr,faktor) values(@bez,'" & jahr & "',1)"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@bez", bezeichnung))
		Catch ex As Exception
			MsgBox("Fehler beim Update. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
#End Region

#Region "Kategorien"
	''' <summary>
	''' Lists categories in priority order. The cnt column counts project assignments that point to
	''' a lookup entry whose parent is the category. A project id other than 0 hides the categories
	''' that project already has.
	''' </summary>
	Public Shared Function GetKategorien(ds As TORTERIO.XMLStructure.TORTERIODataSource, Optional Projektid As Integer = 0) As DataTable
		Try
			Dim sql As String = "select * ,   (select COUNT(b.autoid) from T_BAUP_LOOKUP b " _
				& " inner join t_baup_kategorieprojekt c on b.AutoID = c.lookupid where a.AutoID = b.pAutoID ) as cnt from t_baup_Kategorien a"
			If Projektid <> 0 Then
				' The filter must be appended before the ORDER BY below, so the order of these two
				' appends has to stay as it is.
				sql += "  where a.autoid not in (select kategorieId from t_baup_kategorieprojekt where projektid =" & Projektid & ")"
			End If
			sql += " order by prioritaet"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Sub InsertKategorie(ds As TORTERIO.XMLStructure.TORTERIODataSource, prioritaet As Integer, kurztext As String, langtext As String, beschreibung As String)
		Try
			Dim sql As String = ""
			' lookuptyp is fixed to 'Kategorie'. The priority is concatenated as an integer, and
			' the three texts are bound as parameters.
			sql = "insert into t_baup_kategorien(prioritaet,kurztext,langtext,beschreibung,lookuptyp) values(" & prioritaet & ",@kurz,@lang,@beschr,'Kategorie')"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@kurz", kurztext), ds.GetNewParameter("@lang", langtext), ds.GetNewParameter("@beschr", beschreibung))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Sub DeleteKategorie(ds As TORTERIO.XMLStructure.TORTERIODataSource, autoid As Integer)
		Try
			Dim sql As String = "delete from t_baup_kategorien where autoid=" & autoid
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Sub UpdateKategorie(ds As TORTERIO.XMLStructure.TORTERIODataSource, prioritaet As Integer, kurztext As String, langtext As String, beschreibung As String, tAutoID As Integer)
		Try
			Dim sql As String = ""
			sql = "update t_baup_kategorien set prioritaet=" & prioritaet & ",kurztext=@kurz,langtext=@lang,beschreibung=@beschr where autoid=" & tAutoID
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@kurz", kurztext), ds.GetNewParameter("@lang", langtext), ds.GetNewParameter("@beschr", beschreibung))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

#End Region

#Region "Projektdaten Allgemein"
	'alle Projektrdaten
	Public Shared Function GetLookupeintraege(ds As TORTERIO.XMLStructure.TORTERIODataSource, lookuptyp As String, autoid As Integer) As DataTable
		Try
			' Child entries of one parent entry (pautoid) with the given type, sorted
			' alphabetically. Each text comes with its own autoid, so that autoid can be used as
			' the parent for the next level.
			Dim sql As String = "select lookupeintrag,autoid from t_baup_lookup where lookuptyp=@typ and pautoid=" & autoid & " order by lookupeintrag"
			Return ds.RunQuery(sql, ds.GetNewParameter("@typ", lookuptyp))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	Public Shared Function GetParentAutoID(ds As TORTERIO.XMLStructure.TORTERIODataSource, kategorieID As Integer) As DataRow
		Try
			' Returns the row holding pautoid for a t_baup_lookup entry. The parameter name
			' notwithstanding, the value compared is that table's autoid.
			Dim sql As String = "select pautoid from t_baup_lookup where autoid=" & kategorieID
			Return ds.GetFirstRow(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	Public Shared Function GetProjektBasisdatenByAutoId(ds As TORTERIO.XMLStructure.TORTERIODataSource, Autoid As Integer) As DataTable
		Try
			' The first step finds the lowest objid at the project's property. The main query then
			' joins T_OBJEKT only on that objid, so a property with several objects yields one
			' person instead of one row per object. When no object exists, objid stays "000" and
			' the join uses that value.
			Dim sqlstamm As String = "Select top 1 * from t_objekt where liegid in (select rkv_id from T_BAUP_PROJEKTDATEN where autoid =" & Autoid & ") order by objid"
			Dim dtStamm As DataTable = ds.RunQuery(sqlstamm)
			Dim objid As String = "000"
			If dtStamm.Rows.Count > 0 Then
				objid = dtStamm.Rows(0).Item("objid")
			End If
			Dim sql As String = "select distinct daten.autoid,a.projektbezeichnung,a.gruppierung,a.veranw_bezeichnung,a.systemstatus,a.veranw_pnr," & vbNewLine
			sql += " daten.projektbeginn,daten.projektende,daten.projektleiter,daten.kategorie,substring(projektdefinition,4,7) as projektnr,daten.bemerkung" & vbNewLine
			sql += " ,dbo.ResolvePNRs(t_objekt.cafm_betr,';') as fmsbearbeiter,beteiligte,daten.manuelleAnlage,a.Projektdefinition," & vbNewLine
			' lookupwert is 'TRUE' when at least one reference-size row exists for the project
			' (the left join found a ProjektAutoID) and 'FALSE' otherwise. The value arrives as
			' text, not as Boolean.
			sql += " plandaten_vollstaendig,case when ProjektAutoID IS null  then 'FALSE' else 'TRUE' end as lookupwert,bezugsgroessen_vollstaendig,bauleiter_vollstaendig,daten.plandaten_Bestand,dbo.ResolvePNRs(t_fms_person.pnr,';') as pnr " & vbNewLine
			' projektbeginn_sap and projektende_sap take the earliest start and the latest end
			' over all SAP rows of the same definition. They do not depend on which row was
			' joined.
			sql += ",(select  min(Beginn) from T_BAUP_SAP_PROJEKTE d where d.Projektdefinition=a.Projektdefinition   )     as projektbeginn_sap  " & vbNewLine
			sql += ",(select  max(ende) from T_BAUP_SAP_PROJEKTE e where e.Projektdefinition=a.Projektdefinition)      as projektende_sap " & vbNewLine
			sql += " from t_baup_projektdaten daten  " & vbNewLine
			' The inner join keeps SAP rows whose definition, minus its first three characters,
			' equals the project number and whose definition equals the first ten characters of
			' the PSP element id. 'UH.BUDGET0' minus three characters, for instance, is 'BUDGET0'.
			' DISTINCT then collapses the repeated rows.
			sql += "inner join   t_baup_sap_projekte a on    substring(projektdefinition,4,len(projektdefinition))   = projektnr   and Projektdefinition = left(PSP_Element_Identifikation,10)" & vbNewLine
			sql += " left join T_OBJEKT on T_OBJEKT.LIEGID = daten.RKV_ID and t_objekt.objid=@objid" & vbNewLine
			sql += " left join T_FMS_Person on T_FMS_Person.PNR = replace(T_OBJEKT.CAFM_BETR,';','') " & vbNewLine
			sql += " left join T_BAUP_BEZUGSGROESSEN_LOOKUP look on look.ProjektAutoID = daten.AutoID " & vbNewLine

			sql += " where daten.autoid='" & Autoid & "'"
			sql += " order by a.Projektdefinition desc" & vbNewLine
			Return ds.RunQuery(sql, ds.GetNewParameter("@objid", objid))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	''' <summary>
	''' Same header data looked up by project number, but every join here is a left join. A project
	''' without SAP rows or without an object therefore still returns its row, with empty fields.
	''' The leader's name comes from the person table after ';' is removed from projektleiter.
	''' </summary>
	Public Shared Function GetProjektBasisdatenByProjektnr(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektnr As String) As DataTable
		Try
			Dim sql As String = "
				select distinct daten.autoid,daten.RKV_ID,daten.projektname,a.projektbezeichnung,a.gruppierung,a.veranw_bezeichnung,a.systemstatus,a.veranw_pnr,
				daten.projektbeginn,daten.projektende,daten.projektleiter,rtrim(pers.ident) as projektleiterName,daten.kategorie,substring(projektdefinition,4,7) as projektnr,daten.bemerkung,rtrim(t_fms_person.ident) + ' (' + RTrim(t_fms_person.DSTNRZK) + ')' as fmsbearbeiter,
				plandaten_vollstaendig,case when ProjektAutoID IS null then 'FALSE' else 'TRUE' end as lookupwert,bezugsgroessen_vollstaendig,bauleiter_vollstaendig,t_fms_person.pnr 
				from t_baup_projektdaten daten 
				left join t_baup_sap_projekte a on substring(projektdefinition,4,len(projektdefinition)) = projektnr 
				left join T_OBJEKT on T_OBJEKT.LIEGID = daten.RKV_ID 
				left join T_FMS_Person on T_FMS_Person.PNR = replace(T_OBJEKT.CAFM_BETR,';','') 
				left join t_fms_person pers on pers.pnr = replace(projektleiter,';','') 
				left join T_BAUP_BEZUGSGROESSEN_LOOKUP look on look.ProjektAutoID = daten.AutoID 
				where daten.projektnr = @projnr"

			Return ds.RunQuery(sql, ds.GetNewParameter("@projnr", projektnr))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Sub UpdateProjektBasisdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektnr As String, projektbeginn As String, projektende As String, tAutoID As Integer, projektleiter As String)
		Try
			Dim sql As String = ""
			' Start, end and leader arrive as strings and are bound as parameters, so the database
			' converts the date texts. Only the autoid is concatenated.
			sql = "update t_baup_projektdaten set projektbeginn=@beginn,projektende=@ende,projektleiter=@leiter where autoid=" & tAutoID
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@beginn", projektbeginn), ds.GetNewParameter("@ende", projektende), ds.GetNewParameter("@leiter", projektleiter))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	''' <summary>
	''' Writes remark, category, participants and name for the project. Each date is written as a
	''' yyyyMMdd literal from DateToString when its Checked flag is True, and as NULL otherwise.
	''' Passing False therefore clears a stored date rather than keeping it.
	''' </summary>
	Public Shared Sub UpdateProjektBasisdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, tAutoID As Integer, bemerkung As String, kategorie As Integer, beteiligte As String, Projektbez As String,
										BauBeginnChecked As Boolean, BauEndeChecked As Boolean, Baubeginn As DateTime, BauEnde As DateTime)
		Try
			Dim sql As String = ""
			sql = "update t_baup_projektdaten set bemerkung=@bem,kategorie=" & kategorie & ",beteiligte=@bet" & vbNewLine
			sql += ",projektname=@name" & vbNewLine
			' A date with month 3 and day 7 ends in '0307'. The quotes around it make it a string
			' literal for the database to convert.
			If BauBeginnChecked = True Then
				sql += ",projektbeginn='" & Dblayer.DateToString(Baubeginn) & "'" & vbNewLine
			Else
				sql += ",projektbeginn=NULL" & vbNewLine
			End If
			If BauEndeChecked = True Then
				sql += ",projektende='" & Dblayer.DateToString(BauEnde) & "'" & vbNewLine
			Else
				sql += ",projektende=NULL" & vbNewLine
			End If
			sql += "where autoid = " & tAutoID
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@bem", bemerkung), ds.GetNewParameter("@bet", beteiligte), ds.GetNewParameter("@name", Projektbez))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	''' <summary>
	''' Category assignments of one project with lookup text and category long text, ordered by
	''' category priority. The left joins keep an assignment even if its lookup or category row no
	''' longer exists.
	''' </summary>
	Public Shared Function GetProjektBasisdatenKategorie(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektid As Integer) As DataTable
		Try
			Dim sql As String = "select a.*, b.LookupEintrag as lookupname,c.langtext as kategoriename " & vbNewLine
			sql += " from t_baup_Kategorieprojekt a left join T_BAUP_LOOKUP b on  a.lookupid = b.AutoID " & vbNewLine
			sql += "left join t_baup_kategorien c on a.kategorieid = c.autoid where projektid = " & projektid & vbNewLine
			sql += " order by c.prioritaet"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function InsertProjektBasisdatenKategorie(ds As TORTERIO.XMLStructure.TORTERIODataSource, lookupID As String, projektID As Integer, KategorieID As Integer) As Integer
		Try
			' Links a project, a category and a lookup entry. The lookup id is a string bound as a
			' parameter, while the two integers are concatenated.
			Dim sql As String = "insert into t_baup_kategorieProjekt (projektid,kategorieid,lookupid) values(" & projektID & "," & KategorieID & ",@lookupid)"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@lookupid", lookupID))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Sub UpdateProjektBauleiterAbschliessen(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektid As Integer)
		Try
			' Sets the completion flag to 1. SetQuittierungAufheben sets such a flag back to 0.
			Dim sql As String = "update t_baup_projektdaten set bauleiter_vollstaendig=1 where autoid=" & projektid
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	''' <summary>
	''' Resets one flag column of the project to 0. The column name goes into the SQL text
	''' unchanged, so it must be an existing column of t_baup_projektdaten, such as one of the
	''' *_vollstaendig flags set by the Abschliessen methods.
	''' </summary>
	Public Shared Sub SetQuittierungAufheben(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektID As Integer, Spaltenname As String)
		Try
			Dim sql As String = "update t_baup_projektdaten set " & Spaltenname & "=0 where autoid=" & ProjektID
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler in der Funktion SetQuittierungAufheben" + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub


	Public Shared Function GetTechnAbgByProjektnr(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektnr As Integer) As DataTable
		Try
			' Distinct statuses of all SAP rows of the number. The integer is compared as a quoted
			' string to the definition without its first three characters. A stored number with
			' leading zeros, such as '0123', does not match 123.
			Dim sql As String = "select distinct Systemstatus from t_baup_sap_projekte where  substring(projektdefinition,4,len(projektdefinition))   = '" & projektnr & "'"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Lists every 'Bezug' lookup entry together with this project's value, if one exists. The
	''' project filter sits in the ON clause rather than in WHERE, so entries without a value for
	''' this project still appear with wert NULL. cnt counts all projects with a value above 0 for
	''' the entry, and autowert is an empty column for the caller to fill.
	''' </summary>
	Public Shared Function GetBezugsgroessen(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektAutoId As Integer) As DataTable
		Try
			Dim sql As String = "select lo.*,bezug.projektautoid,lo.autoid as lookupid,bezug.wert  "
			sql += ",(select COUNT(AutoID) from T_BAUP_BEZUGSGROESSEN_LOOKUP a  where lo.AutoID = a.LookupID and Wert > 0) as cnt,'' as autowert"
			sql += " from t_baup_lookup lo " & vbNewLine
			sql += " left join t_baup_bezugsgroessen_lookup bezug on bezug.lookupid = lo.autoid and projektautoid =" & ProjektAutoId & vbNewLine
			sql += " where Lookuptyp='Bezug'   order by prioritaet, lookupeintrag "
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Creates a reference-size entry and gives it to a project in three steps: insert the lookup
	''' row, read back its autoid by name, then insert the project value. Sorting by autoid
	''' descending picks the row with the highest autoid, so an older entry with the same name is
	''' not reused.
	''' </summary>
	Public Shared Function InsertBezugsgroesse(ds As TORTERIO.XMLStructure.TORTERIODataSource, lookupname As String, projektID As Integer, Optional lookupwert As Double = 0, Optional prioritaet As Integer = 0) As Integer
		Try
			Dim sql As String = "insert into t_baup_lookup(lookuptyp,lookupeintrag,prioritaet) values('Bezug',@name," & prioritaet & ")"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@name", lookupname))
			sql = "select autoid from t_baup_lookup where lookuptyp='Bezug' and lookupeintrag=@name order by autoid desc"
			Dim tLookupID As Integer = ds.RunQuery(sql, ds.GetNewParameter("@name", lookupname)).Rows(0).Item("autoid")
			sql = "insert into t_baup_bezugsgroessen_lookup(lookupid,projektautoid,wert) values(" & tLookupID & "," & projektID & ",@lookupwert)"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@lookupwert", lookupwert))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	''' <summary>
	''' Upserts either master data or a project value, depending on ProjektAutoID. With 0,
	''' lookupwert becomes the entry's name in t_baup_lookup. With any other id, it becomes that
	''' project's value in t_baup_bezugsgroessen_lookup. Each branch checks for an existing row
	''' before choosing update or insert, and all four parameters go with whichever statement runs.
	''' </summary>
	Public Shared Function UpdateBezugsgroesse(ds As TORTERIO.XMLStructure.TORTERIODataSource, lookupwert As String, lookupid As Integer, ProjektAutoID As Integer, prioritaet As Integer) As Integer
		Try
			'nur der Wert eines Projekts bekommt den Dezimalpunkt, in den Stammdaten ist es der Name
			If ProjektAutoID <> 0 Then lookupwert = lookupwert.Replace(",", ".")
			Dim sql As String
			Dim Params As New List(Of DbParameter)
			Params.Add(ds.GetNewParameter("@lookupid", lookupid))
			Params.Add(ds.GetNewParameter("@projektid", ProjektAutoID))
			Params.Add(ds.GetNewParameter("@prio", prioritaet))
			' An empty string is stored as NULL rather than as empty text.
			Params.Add(ds.GetNewParameter("@lookupwert", IIf(lookupwert = String.Empty, DBNull.Value, lookupwert)))

			If ProjektAutoID = 0 Then
				'Okay ich prüfe vor dem editieren, ob ein Eintrag vorhanden ist
				If ds.GetValue("select autoid from t_baup_lookup where autoid=@lookupid", ds.GetNewParameter("@lookupid", lookupid)) <> String.Empty Then
					sql = "update t_baup_lookup set lookupeintrag=@lookupwert, prioritaet=@prio where autoid=@lookupid"
				Else
					'keinen Eintrag vorhanden, welchen anlegen
					sql = "insert into t_baup_lookup(lookuptyp,lookupeintrag,prioritaet) values ('Bezug',@lookupwert,@prio)"
				End If
			Else
				' Appending "" makes a Nothing result compare as an empty string. A project and
				' entry pair without a row therefore leads to the insert branch.
				If ds.GetValue("select lookupid from t_baup_bezugsgroessen_lookup where lookupid=" & lookupid & " and projektautoid=" & ProjektAutoID) & "" <> String.Empty Then
					sql = "update t_baup_bezugsgroessen_lookup set wert=@lookupwert where lookupid=@lookupid and projektautoid=@projektid"
				Else
					sql = "insert into t_baup_bezugsgroessen_lookup(projektautoid,lookupid,wert) values (@projektid,@lookupid,@lookupwert)"
				End If
			End If
			ds.ExcecuteNonQuery(sql, Params.ToArray)
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Removes the project's value and, when DeleteStammdaten is True, also the lookup entry
	''' itself. The value row goes first, so the project no longer points at the entry when it is
	''' deleted. Values of other projects for the same entry are not touched.
	''' </summary>
	Public Shared Sub DeleteBezugsgroesseWert(ds As TORTERIO.XMLStructure.TORTERIODataSource, LookupId As Integer, projektAutoID As Integer, DeleteStammdaten As Boolean)
		Try
			Dim sql As String = "delete from t_baup_bezugsgroessen_lookup where lookupid=" & LookupId & " and projektautoid=" & projektAutoID
			ds.ExcecuteNonQuery(sql)
			If DeleteStammdaten = True Then
				sql = "delete from t_baup_lookup where autoid=" & LookupId
				ds.ExcecuteNonQuery(sql)
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	Public Shared Function UpdateBezugsgroessenAbschliessen(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektid As Integer) As Boolean
		Try
			' Sets the completion flag for the reference sizes. Returns True on success and False
			' after the error box, so the caller can react.
			Dim sql As String = "Update t_baup_projektdaten set bezugsgroessen_vollstaendig =1 where autoid =" & projektid
			ds.ExcecuteNonQuery(sql)
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
			Return False
		End Try
	End Function
#End Region

#Region "Kostenübersicht"
	Public Shared Function GetProjektNr(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektId As Integer) As DataRow
		Try
			' Number and name of the project with that autoid, returned as the first row found.
			Dim sql As String = "select projektnr,projektname from t_baup_projektdaten where autoid= " & ProjektId
			Return ds.GetFirstRow(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetProjektNrGesamteNr(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektId As Integer) As DataRow
		Try
			Dim sql As String = "select projektnr from t_baup_projektdaten where autoid= " & ProjektId
			Return ds.GetFirstRow(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function


	''' <summary>
	''' Builds the cost overview for one project number and year as a single UNION of UH rows, a
	''' 'LIG-Projekte' heading, LH rows and a 'GBM-Projekte' heading. Every SELECT in a UNION must
	''' list the same number of columns in the same order. A column added to select1 therefore needs
	''' a matching placeholder in each heading row.
	''' </summary>
	Public Shared Function GetKostenuebersicht(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektdefinition As String, unterscheidung As String, tJahr As String, checkGes As Boolean) As DataTable
		Try
			Dim select1 As String = "Projektdefinition,Projektbezeichnung,Gruppierung,Veranw_PNR,Veranw_Bezeichnung,PSP_Element_Identifikation,PSP_Bezeichnung,Budget,Schaetzkosten"
			select1 += ",Auftragsstand,Obligo,Zu_vergeben,Abg_Sachkosten,Abg_Gesamt,Jahr,Systemstatus,vondate,beginn,ende"
			Dim sql As String = "select SUBSTRING(psp_element_identifikation,1,2) as unterscheidung," & vbNewLine
			' anzeige_tiefe indents by depth. Replacing each '.' with five spaces makes the id
			' four characters longer per dot, and space() of that difference is put in front. For
			' 'A.B.C' the length grows from 5 to 13, which gives eight spaces. The id then loses
			' the definition and one more character before the PSP description is appended.
			sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe,'' as laenge," & vbNewLine
			sql += select1 & "  from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef" _
				& " and jahr=@jahr " _
				& " and SUBSTRING(psp_element_identifikation,1,2) = 'UH' " & vbNewLine
			' Heading rows are selected from T_BAUP_INDEX only to produce rows. UNION, unlike
			' UNION ALL, removes duplicates, so each heading appears once, but only if that table
			' holds at least one row. The heading's empty PSP id sorts it ahead of its group under
			' the final ORDER BY.
			sql += " union select'UH','LIG-Projekte','','','','','','','','',0,0,0,0,0,0,0,0,'','','','' from T_BAUP_INDEX " & vbNewLine
			sql += " union select SUBSTRING(psp_element_identifikation,1,2) as unterscheidung," & vbNewLine
			sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe,''," & vbNewLine
			sql += select1 & " from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef" _
				& " and jahr=@jahr " _
				& " and SUBSTRING(psp_element_identifikation,1,2) = 'LH' " & vbNewLine

			sql += " union select 'LH','GBM-Projekte','','','','','','','','',0,0,0,0,0,0,0,0,'','','','' from T_BAUP_INDEX" & vbNewLine

			' For any unterscheidung other than "LH" or "UH", 'Ges' rows are added. They sum the
			' amounts of elements whose ids are equal from the fourth character on, so a UH
			' element and an LH element with the same remainder add up.
			If unterscheidung <> "LH" AndAlso unterscheidung <> "UH" Then

				sql += " union select 'Ges'," & vbNewLine
				sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe," & vbNewLine
				sql += "len(space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)))," & vbNewLine
				sql += " '0',Projektbezeichnung,Gruppierung,'','',substring(PSP_Element_Identifikation,4,18),PSP_Bezeichnung,SUM(budget),SUM(schaetzkosten),sum(Auftragsstand)," & vbNewLine
				sql += " sum(Obligo),sum(Zu_vergeben), sum(Abg_Sachkosten),sum(Abg_Gesamt),Jahr,Systemstatus,'','',''" & vbNewLine
				sql += " " & vbNewLine
				sql += "  from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef" _
					& " and jahr=@jahr" & vbNewLine
				sql += "  group by " & vbNewLine
				sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation))  " & vbNewLine
				sql += "  ," & vbNewLine
				sql += "  Projektbezeichnung,substring(PSP_Element_Identifikation,4,18),Gruppierung,PSP_Bezeichnung,Jahr,Systemstatus " & vbNewLine

				sql += " union select  'Ges','Summe LIG und GBM-Projekte','1','','','','','','','',0,0,0,0,0,0,0,0,'','','','' from T_BAUP_INDEX " & vbNewLine

				' checkGes assigns sql instead of appending, which discards everything built so
				' far. The new query groups each branch without the year filter and yields
				' all-year totals as AlleUH, AlleLH and AlleGes, each with its heading. @jahr is
				' still passed but no longer referenced.
				If checkGes = True Then
					sql = "   select 'AlleUH' as unterscheidung," & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe," & vbNewLine
					sql += "len(space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation))) as laenge," & vbNewLine
					sql += " '0' as autoid,'' as projektdefinition,Projektbezeichnung,Gruppierung,''as veranw_pnr,''as veranw_bezeizeichnung,PSP_Element_Identifikation,PSP_Bezeichnung,SUM(budget) as budget,SUM(schaetzkosten) as schaetzkosten,sum(Auftragsstand) as auftragsstand," & vbNewLine
					sql += " sum(Obligo) as obligo,sum(Zu_vergeben) as zu_vergeben, sum(Abg_Sachkosten) as abg_sachkosten,sum(Abg_Gesamt) as abg_gesamt,'' as jahr,Systemstatus,''" & vbNewLine
					sql += "  from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef " _
						& " and SUBSTRING(psp_element_identifikation,1,2) = 'UH' " & vbNewLine
					sql += "  group by " & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation))  " & vbNewLine
					sql += " , Projektbezeichnung,Gruppierung,PSP_Bezeichnung,Systemstatus ,PSP_Element_Identifikation" & vbNewLine

					sql += " union select 'AlleUH','LIG-Projekte Gesamt',1,0,'','','','','','','',0,0,0,0,0,0,0,0,'','' from T_BAUP_INDEX " & vbNewLine

					sql += "  union select 'AlleLH'," & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe," & vbNewLine
					sql += "len(space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)))," & vbNewLine
					sql += " '0','',Projektbezeichnung,Gruppierung,'','',PSP_Element_Identifikation,PSP_Bezeichnung,SUM(budget),SUM(schaetzkosten),sum(Auftragsstand)," & vbNewLine
					sql += " sum(Obligo),sum(Zu_vergeben), sum(Abg_Sachkosten),sum(Abg_Gesamt),'',Systemstatus,''" & vbNewLine
					sql += "  from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef  " _
						& " and SUBSTRING(psp_element_identifikation,1,2) = 'LH' " & vbNewLine
					sql += "  group by " & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation))  " & vbNewLine
					sql += " , Projektbezeichnung,Gruppierung,PSP_Bezeichnung,Systemstatus ,PSP_Element_Identifikation" & vbNewLine

					sql += " union select 'AlleLH','GBM-Projekte Gesamt',1,0,'','','','','','','',0,0,0,0,0,0,0,0,'','' from T_BAUP_INDEX " & vbNewLine

					sql += " union select 'AlleGes'," & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)) + ' ' + psp_bezeichnung as anzeige_tiefe," & vbNewLine
					sql += "len(space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation)))," & vbNewLine
					' AlleGes groups by characters 12 to 17 of the PSP id and uses '0' when that
					' part is empty. A ten-character id yields an empty substring, so all such
					' rows add up under '0'.
					sql += " '0','',Projektbezeichnung,Gruppierung,'','',case when len(substring(PSP_Element_Identifikation,12,6)) > 0 then substring(PSP_Element_Identifikation,12,6) else '0' end,PSP_Bezeichnung,SUM(budget),SUM(schaetzkosten),sum(Auftragsstand)," & vbNewLine
					sql += " sum(Obligo),sum(Zu_vergeben), sum(Abg_Sachkosten),sum(Abg_Gesamt),'',Systemstatus,''" & vbNewLine
					sql += "  from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,Projektdefinition),4,len(convert(nvarchar,Projektdefinition))) = @pdef " & vbNewLine
					sql += "  group by " & vbNewLine
					sql += "space(len(replace(PSP_Element_Identifikation,'.','     '))  - len(PSP_Element_Identifikation)) + substring(PSP_Element_Identifikation,LEN(convert(nvarchar,Projektdefinition))+2,LEN(PSP_Element_Identifikation))  " & vbNewLine
					sql += "  ,Projektbezeichnung,Gruppierung,PSP_Bezeichnung,Systemstatus ,substring(PSP_Element_Identifikation,12,6)" & vbNewLine

					sql += " union select 'AlleGes','Summe LIG und GBM-Projekte Gesamt',1,0,'','','','','','','',0,0,0,0,0,0,0,0,'','' from T_BAUP_INDEX " & vbNewLine
				End If

			End If

			' Sorting unterscheidung descending puts 'UH' before 'LH' before 'Ges', and likewise
			' 'AlleUH', 'AlleLH', 'AlleGes'. Within each group, the heading with its empty PSP id
			' comes first.
			sql += " order by unterscheidung desc,PSP_Element_Identifikation"
			Return ds.RunQuery(sql, ds.GetNewParameter("@pdef", Projektdefinition), ds.GetNewParameter("@jahr", tJahr))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Years with data for the project, ascending, leaving out the two budget definitions and NULL
	''' years. The first and last rows give the range.
	''' </summary>
	Public Shared Function GetMinMaxJahrFromSAP(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektdefinition As String) As DataTable
		Try
			Dim sql As String = "select distinct jahr from t_baup_sap_projekte where SUBSTRING(convert(nvarchar,projektdefinition),4,len(convert(nvarchar,projektdefinition))) = @pdef" & vbNewLine
			sql += " and Projektdefinition <> 'UH.BUDGET0' and Projektdefinition <> 'LH.BUDGET0' and Jahr is not null    order by jahr"
			Return ds.RunQuery(sql, ds.GetNewParameter("@pdef", Projektdefinition))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " + ex.Message, MsgBoxStyle.Exclamation)
		End Try
	End Function
	Public Shared Function GetSystemstatus(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektnr As String) As DataTable
		Try
			' Status of every matching SAP row, not distinct, with the two budget definitions left
			' out.
			Dim sql As String = "select systemstatus from t_baup_sap_projekte where substring(convert(nvarchar,projektdefinition),4,len(convert(nvarchar,projektdefinition)))=@projnr" & vbNewLine
			sql += " and Projektdefinition <> 'UH.BUDGET0' and Projektdefinition <> 'LH.BUDGET0'"
			Return ds.RunQuery(sql, ds.GetNewParameter("@projnr", projektnr))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen des Status", MsgBoxStyle.Exclamation)
		End Try
	End Function
#End Region

#Region "Projektdaten"
	''' <summary>
	''' Projects of one property with status counts. Subquery alle holds one row per project number
	''' and status, so cnt is the number of different statuses. tabg counts the TABG groups of the
	''' same number, which means cnt equal to cnttabg shows that every status is TABG.
	''' </summary>
	Public Shared Function GetProjektdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, rkv_id As String, grouplevel As Integer, pnr As String) As DataTable
		Try
			Dim sqlstamm As String = "select count(objid) as cnt from t_objekt where liegid=@rkvid"
			Dim dtStamm As DataTable = ds.RunQuery(sqlstamm, ds.GetNewParameter("@rkvid", rkv_id))
			Dim objid As String = "001"
			If dtStamm.Rows.Count = 0 Then
				objid = "000"
			End If
			'in Verwendung
			Dim sql As String = ""
			sql += "select a.autoid,a.Projektnr, a.Projektname,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.Bezugsgroessen_vollstaendig,a.rkv_id," & vbNewLine
			sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,CAFM_BETR from" & vbNewLine
			sql += "(" & vbNewLine
			' Taking up to 18 characters from position 4 drops the three-character prefix of the
			' definition. This leaves the form stored in Projektnr of T_BAUP_PROJEKTDATEN, which
			' the later join compares against.
			sql += "	select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat" & vbNewLine
			sql += "	from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus" & vbNewLine
			sql += ") as alle" & vbNewLine
			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select pdef,COUNT(pdef) as cnttabg from" & vbNewLine
			sql += "	(" & vbNewLine
			sql += "		select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat" & vbNewLine
			sql += "		from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		where ltrim(Systemstatus)='TABG'" & vbNewLine
			sql += "		group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus" & vbNewLine
			sql += "	) as alle" & vbNewLine
			sql += "	group by pdef" & vbNewLine
			sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine
			sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr left join fmsProject b on a.RKV_ID = b.RKV_KEY" & vbNewLine
			sql += "left join T_OBJEKT on T_OBJEKT.LIEGID = a.RKV_ID and t_objekt.objid='" & objid & "'" & vbNewLine
			sql += "where a.Projektnr is not null and rkv_id=@rkvid" & vbNewLine
			' Level 600 keeps projects whose resolved CAFM_BETR equals @pnr followed by ';'.
			' Levels 700 and 900 apply the same equality to the project leader, and any other
			' level filters by property only.
			If grouplevel = 600 Then
				sql += " and dbo.ResolvePNRs(cafm_betr,';') =@pnr + ';'"
			End If
			If grouplevel = 700 OrElse grouplevel = 900 Then
				sql += " and dbo.ResolvePNRs(a.projektleiter,';') =@pnr + ';'"
			End If
			sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.Bezugsgroessen_vollstaendig," & vbNewLine
			sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,CAFM_BETR" & vbNewLine
			Dim dtt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@rkvid", rkv_id), ds.GetNewParameter("@pnr", pnr))
			Return dtt
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetDokumente(ds As TORTERIO.XMLStructure.TORTERIODataSource, categoryID As Integer, rkv_id As String, wid As Integer) As DataTable
		Try
			Dim sql As String = "SELECT T_DOC_EXT.CategoryId,T_DOC_EXT.WID,T_DOC_EXT.DocId,T_DOC_EXT.AZ,T_DOC_EXT.Bezeichnung, T_DOC_EXT.Datum_Vertrag, T_DOC_EXT.Datum_Beginn, T_DOC_EXT.Datum_Ende, T_DOC_EXT.Datum_Erinnerung, ixDoc.Name, ixDoc.Path, ixDoc.Ext, ixDoc.Tooltip,ixdoc.label " & vbNewLine
			sql += " FROM T_DOC_EXT INNER JOIN ixDoc ON T_DOC_EXT.DocID = ixDoc.ID " & vbNewLine
			sql += " WHERE T_DOC_EXT.RKV_ID=@rkvid AND T_DOC_EXT.CategoryId=" & categoryID & " AND T_DOC_EXT.WID=" & wid

			Return ds.RunQuery(sql, ds.GetNewParameter("@rkvid", rkv_id))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetPlandaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektid As Integer) As DataTable
		Try
			Dim sql As String = "select * from t_baup_Plandaten where projektid ='" & projektid & "'"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function InsertPlandaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Datum As String, projektID As Integer, projektbez As String, projektbem As String) As Integer
		Try
			Dim sql As String = "insert into t_baup_plandaten(datum,bezeichnung,bemerkung,projektid) values(@datum,@bez,@bem," & projektID & ")"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@datum", Datum), ds.GetNewParameter("@bez", projektbez), ds.GetNewParameter("@bem", projektbem))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Sub DeletePlandaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, plandatenAutoID As Integer)
		Try
			Dim sql As String = "delete from t_baup_plandaten where autoid=" & plandatenAutoID
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	Public Shared Function UpdateProjektplandatenAbschliessen(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektid As Integer) As Boolean
		Try
			Dim sql As String = "Update t_baup_projektdaten set plandaten_vollstaendig =1 where autoid =" & projektid
			ds.ExcecuteNonQuery(sql)
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
			Return False
		End Try
	End Function
	Public Shared Function UpdatePlandaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, datum As String, bezeichnung As String, Bemerkung As String, autoid As Integer) As Integer
		Try
			Dim sql As String = "update t_baup_plandaten set datum=@datum,bezeichnung=@bez,bemerkung=@bem where  autoid=" & autoid
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@datum", datum), ds.GetNewParameter("@bez", bezeichnung), ds.GetNewParameter("@bem", Bemerkung))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	Public Shared Function UpdatePlandatenBestand(ds As TORTERIO.XMLStructure.TORTERIODataSource, projektID As String, ident As String) As Integer
		Try
			Dim sql As String = "update t_baup_projektdaten set plandaten_bestand=@ident where autoid=@id"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@ident", ident), ds.GetNewParameter("@id", projektID))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

#End Region

#Region "Knoten"
	Public Shared Function GetKnotenuebersichtLevel0(ds As TORTERIO.XMLStructure.TORTERIODataSource, knotenname As String, GrpLevel As Integer, pnr As String) As DataTable
		Try
			Dim sql As String = ""
			Dim queryParams As New List(Of DbParameter)
			sql += "select a.autoid,a.Projektnr, a.Projektname,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig,a.rkv_id,a.plandaten_bestand," & vbNewLine
			sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,a.projektleiter as pnrProjektleiter,alle.veranw_pnr from" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += ") as alle" & vbNewLine
			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select pdef,COUNT(pdef) as cnttabg from" & vbNewLine
			sql += "	(" & vbNewLine
			sql += "		select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "		from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		where ltrim(Systemstatus)='TABG'" & vbNewLine
			sql += "		group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	) as alle" & vbNewLine
			sql += "	group by pdef" & vbNewLine
			sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine
			sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr " & vbNewLine
			' The three joins are needed only by the level-600 filter on c.CAFM_BETR. They must be
			' appended before the WHERE text that follows.
			If GrpLevel = 600 Then
				sql += " left join fmsProject b on a.RKV_ID = b.RKV_KEY "
				sql += " LEFT JOIN T_LIEGENSCHAFT ON b.RKV_key = T_LIEGENSCHAFT.LIEGID "
				sql += " left join T_OBJEKT c  on  RKV_key =c.LIEGID  "
			End If
			sql += "where a.Projektnr is not null " & vbNewLine
			If GrpLevel = 600 Then
				sql += " and dbo.ResolvePNRs(c.CAFM_BETR,';') like '%' + @pnr + ';%' "
			End If

			If GrpLevel = 700 Then
				sql += " and (dbo.ResolvePNRs(a.projektleiter,';') like '%' + @pnr + ';%' "
				sql += " or dbo.ResolvePNRs(alle.veranw_pnr,';') like '%' + @pnr + '%') "
			End If
			' For level 900, each assigned leader number becomes two parameters. @blN holds the
			' full value and is matched against projektleiter, and @blreN holds it without the
			' first character and is matched against veranw_pnr. Only the last row's text ends
			' without a trailing OR, so two leaders give (projektleiter like @bl1 or projektleiter
			' like @bl2 or veranw_pnr like @blre1 or veranw_pnr like @blre2).
			If GrpLevel = 900 Then
				'Hole alle Bauleiter ein
				Dim sqlin As String = "select distinct bauleiterpnr from t_baup_referatszuweisungen where referatsleiterid in (select autoid from  t_baup_referatsleiter where referatsleiterpnr like '%' + @pnr + '%')"
				Dim dtin As DataTable = ds.RunQuery(sqlin, ds.GetNewParameter("@pnr", pnr))
				Dim tin As String = ""
				Dim tinRE As String = ""
				Dim cnt As Integer = 1
				For Each ro As DataRow In dtin.Rows
					queryParams.Add(ds.GetNewParameter("@bl" & cnt, ro.Item("bauleiterpnr").ToString))
					' Right with the length minus one drops the first character, so a
					' five-character number keeps its last four.
					queryParams.Add(ds.GetNewParameter("@blre" & cnt, Right(ro.Item("bauleiterpnr"), ro.Item("bauleiterpnr").ToString.Length - 1)))
					If cnt = dtin.Rows.Count Then
						tin += " like '%' + @bl" & cnt & " + '%'"
						tinRE += " like '%' + @blre" & cnt & " + '%'"
					Else
						tin += " like '%' + @bl" & cnt & " + '%' or a.projektleiter "
						tinRE += " like '%' + @blre" & cnt & " + '%' or alle.veranw_pnr "
					End If

					cnt += 1
				Next
				If dtin.Rows.Count = 0 Then
					'ohne zugewiesene Bauleiter gibt es keine Projekte
					sql += " and 1=0 "
				Else
					sql += " and (a.projektleiter " & tin
					sql += " or alle.veranw_pnr  " & tinRE & " )"
				End If
			End If
			sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig,a.plandaten_bestand," & vbNewLine
			sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,a.projektleiter,alle.veranw_pnr order by a.projektname" & vbNewLine
			' @pnr is added after all @bl and @blre parameters, for every group level.
			queryParams.Add(ds.GetNewParameter("@pnr", pnr))
			Return ds.RunQuery(sql, queryParams.ToArray)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetKnotenuebersichtLevel1(ds As TORTERIO.XMLStructure.TORTERIODataSource, knotenname As String, GrpLevel As Integer, pnr As String) As DataTable
		Try
			Dim sql As String = ""
			sql += "select a.autoid,a.Projektnr, a.Projektname,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig,a.rkv_id," & vbNewLine
			sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,alle.veranw_pnr from" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += ") as alle" & vbNewLine
			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select pdef,COUNT(pdef) as cnttabg from" & vbNewLine
			sql += "	(" & vbNewLine
			sql += "		select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "		from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		where ltrim(Systemstatus)='TABG'" & vbNewLine
			sql += "		group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	) as alle" & vbNewLine
			sql += "	group by pdef" & vbNewLine
			sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine
			sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr left join fmsProject b on a.RKV_ID = b.RKV_KEY" & vbNewLine
			If GrpLevel = 600 Then
				sql += " LEFT JOIN T_LIEGENSCHAFT ON b.RKV_key = T_LIEGENSCHAFT.LIEGID "
				sql += " left join T_OBJEKT c  on  RKV_key =c.LIEGID  "
			End If
			sql += "where a.Projektnr is not null" & vbNewLine

			If GrpLevel = 600 Then
				' Here level 600 requires equality with @pnr plus ';', while Level0 accepts the
				' number anywhere in the list.
				sql += " and dbo.ResolvePNRs(c.CAFM_BETR,';') = @pnr + ';'"
			End If

			If GrpLevel = 700 OrElse GrpLevel = 900 Then
				sql += " and (dbo.ResolvePNRs(a.projektleiter,';')=@pnr + ';' "
				sql += " or dbo.ResolvePNRs(alle.veranw_pnr,';') like '%' + @pnr + '%')"
			End If

			sql += " and cast(ParentId as nvarchar)  in (select cast(id as nvarchar) from fmsproject where ParentId in "
			sql += " (select cast(id as nvarchar) from fmsproject where name =@knoten))"
			sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig," & vbNewLine
			sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,alle.veranw_pnr" & vbNewLine
			Dim dtt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@pnr", pnr), ds.GetNewParameter("@knoten", knotenname))
			If dtt.Rows.Count = 0 Then
				dtt = GetKnotenuebersichtLevel2(ds, knotenname, GrpLevel, pnr)
			End If
			Return dtt
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Same query, but the named node must be the direct parent. An empty result passes knotenname
	''' to GetProjektdaten as rkv_id.
	''' </summary>
	Public Shared Function GetKnotenuebersichtLevel2(ds As TORTERIO.XMLStructure.TORTERIODataSource, knotenname As String, GrpLevel As Integer, pnr As String) As DataTable
		Try
			Dim sql As String = ""
			sql += "select a.autoid,a.Projektnr, a.Projektname,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig,a.rkv_id," & vbNewLine
			sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,alle.veranw_pnr from" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += ") as alle" & vbNewLine
			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select pdef,COUNT(pdef) as cnttabg from" & vbNewLine
			sql += "	(" & vbNewLine
			sql += "		select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "		from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		where ltrim(Systemstatus)='TABG'" & vbNewLine
			sql += "		group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	) as alle" & vbNewLine
			sql += "	group by pdef" & vbNewLine
			sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine
			sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr left join fmsProject b on a.RKV_ID = b.RKV_KEY" & vbNewLine
			If GrpLevel = 600 Then
				sql += " LEFT JOIN T_LIEGENSCHAFT ON b.RKV_key = T_LIEGENSCHAFT.LIEGID "
				sql += " left join T_OBJEKT c  on  RKV_key =c.LIEGID  "
			End If
			sql += " where a.Projektnr is not null" & vbNewLine
			If GrpLevel = 600 Then
				sql += " and dbo.ResolvePNRs(c.CAFM_BETR,';') = @pnr + ';'"
			End If

			If GrpLevel = 700 OrElse GrpLevel = 900 Then
				sql += " and (dbo.ResolvePNRs(a.projektleiter,';')=@pnr + ';' "
				sql += " or dbo.ResolvePNRs(alle.veranw_pnr,';') like '%' + @pnr + '%')"
			End If

			sql += " and cast(ParentId as nvarchar)  in (select cast(id as nvarchar) from fmsproject where name =@knoten) "
			sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig," & vbNewLine
			sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,alle.veranw_pnr" & vbNewLine
			Dim dtt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@pnr", pnr), ds.GetNewParameter("@knoten", knotenname))
			If dtt.Rows.Count = 0 Then
				dtt = GetProjektdaten(ds, knotenname, GrpLevel, pnr)
			End If
			Return dtt
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	Public Shared Function GetKnotenuebersichtByProjIds(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektIds As List(Of String)) As DataTable
		Try
			Dim sql As String = ""
			'Hole sie Projekte und die Projektleiter ein
			sql = "select a.autoid,a.Projektnr, a.Projektname, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig,a.plandaten_bestand,a.rkv_id," & vbNewLine
			sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,a.projektleiter as pnrProjektleiter,alle.veranw_pnr," & vbNewLine
			' sortierungStatus is 1 when TABG is the only status (cnttabg = 1 = cnt), and 100 when
			' TABG is mixed with other statuses or absent. It is 1 again when cnttabg is above 1.
			' For example, statuses TABG and FREI give cnt 2 and cnttabg 1, hence 100.
			sql += " case when tabg.cnttabg = 1 then case when tabg.cnttabg <> COUNT(alle.pdef) then 100 else 1 end else case when tabg.cnttabg IS null then 100 else 1 end end as sortierungStatus " & vbNewLine
			' Missing dates come back as '00000000', the same value StringToDate treats as no
			' date.
			sql += " ,isnull(datum.beginn,'00000000') as projektbeginn,isnull(tabg.ende,'00000000') as projektende" & vbNewLine
			sql += ",'' as tatsaechlichekostenges,frei.cntfrei" & vbNewLine

			sql += "   from " & vbNewLine
			sql += "(" & vbNewLine
			sql += "	select" & vbNewLine
			sql += "	substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	from T_BAUP_SAP_PROJEKTE " & vbNewLine
			sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += ") as alle" & vbNewLine
			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	  select pdef,COUNT(pdef) as cnttabg,alle.ende from" & vbNewLine
			sql += "	  (" & vbNewLine
			sql += "		  select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR,MAX(ende) as ende" & vbNewLine
			sql += "		  from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		  where ltrim(Systemstatus)='TABG'" & vbNewLine
			sql += "		  group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	  ) as alle" & vbNewLine
			sql += "	  group by pdef,alle.ende" & vbNewLine
			sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine

			sql += "left join" & vbNewLine
			sql += "(" & vbNewLine
			sql += "	  select pdef,COUNT(pdef) as cntfrei,alle.ende from" & vbNewLine
			sql += "	  (" & vbNewLine
			sql += "		  select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR,MAX(ende) as ende" & vbNewLine
			sql += "		  from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += "		  where ltrim(Systemstatus)='FREI'" & vbNewLine
			sql += "		  group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
			sql += "	  ) as alle" & vbNewLine
			sql += "	  group by pdef,alle.ende" & vbNewLine
			sql += ") as Frei on alle.pdef = frei.pdef " & vbNewLine
			sql += "left join " & vbNewLine
			sql += "(" & vbNewLine
			' datum holds the earliest SAP start per seven-character number after the prefix, and
			' the result is joined onto pdef.
			sql += "	select  substring(c.Projektdefinition,4,7) as pdef,min(beginn) as beginn from T_BAUP_SAP_PROJEKTE c" & vbNewLine
			sql += "	group by substring(c.Projektdefinition,4,7)" & vbNewLine
			sql += ") as datum on alle.pdef = datum.pdef" & vbNewLine
			sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr " & vbNewLine
			Dim idParams As New List(Of DbParameter)
			Dim idNames As New List(Of String)
			For i As Integer = 0 To ProjektIds.Count - 1
				idNames.Add("@pid" & i)
				idParams.Add(ds.GetNewParameter("@pid" & i, ProjektIds(i)))
			Next
			If idNames.Count = 0 Then
				idNames.Add("@pid0")
				idParams.Add(ds.GetNewParameter("@pid0", String.Empty))
			End If
			sql += "where a.Projektnr in (" & String.Join(",", idNames) & ")" & vbNewLine
			sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig," & vbNewLine
			sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,a.projektleiter,alle.veranw_pnr,a.plandaten_bestand " & vbNewLine
			sql += ",datum.beginn,tabg.ende,frei.cntfrei" & vbNewLine
			sql += "order by a.projektname" & vbNewLine
			Dim dtt As DataTable = ds.RunQuery(sql, idParams.ToArray)
			'Hole sie Tatsächlichen Kosten eines Projektes ein und summiere sie. Da ich das nicht richtig über das SQL gebacken bekomme, 
			'Mache ich das Ganze über eine Tabelle, die Projektnr a Summe zurückgibt und summiere das im Code
			sql = ""
			' A second query computes the actual costs: it sums abg_gesamt per project number over
			' rows whose PSP id is exactly ten characters long. GROUP BY makes each number unique,
			' so Dictionary.Add never meets a duplicate key. The sums are then copied into the
			' empty tatsaechlichekostenges column as text with two decimals.
			sql += " select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as projektnr, sum(abg_gesamt) as geskosten from T_BAUP_SAP_PROJEKTE " & vbNewLine
			sql += "      where len(PSP_Element_Identifikation) = 10 " & vbNewLine
			sql += "      group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18)" & vbNewLine
			sql += "      order by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18)" & vbNewLine
			Dim dtSummen As DataTable = ds.RunQuery(sql)
			Dim d As New Dictionary(Of String, String)
			For Each rosum As DataRow In dtSummen.Rows
				d.Add(rosum("projektnr"), rosum("geskosten"))
			Next
			For Each row As DataRow In dtt.Rows
				If d.ContainsKey(row.Item("projektnr")) = True Then
					row.Item("tatsaechlichekostenges") = FormatNumber(d.Item(row.Item("projektnr")), 2)
				End If
			Next
			Return dtt
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Returns all projects with completion flags and sorting helpers, wrapped in an outer SELECT
	''' named pro. The wrapper lets the optional sqlFilter use computed columns such as offen,
	''' systemstatus and fmsbearbeiter, as well as T_LIEGENSCHAFT columns. "where 1=1" allows the
	''' filter to be appended with AND. The filter is inserted as SQL text, so it must be a valid
	''' condition over these columns.
	''' </summary>
	Public Shared Function GetSearchProviderData(ds As TORTERIO.XMLStructure.TORTERIODataSource, Optional sqlFilter As String = "") As DataTable
		Dim sql As String = ""

		sql += "select * from (" & vbNewLine

		' isnull turns missing completion flags into 0. plandaten_bestand becomes 1 when any text
		' is stored and 0 otherwise.
		sql += "select a.autoid,a.Projektnr, a.Projektname, isnull(a.bauleiter_vollstaendig,0) as bauleiter_vollstaendig,isnull(a.Bezugsgroessen_vollstaendig,0) as Bezugsgroessen_vollstaendig,isnull(a.plandaten_vollstaendig,0) as plandaten_vollstaendig,case when(isnull(a.plandaten_bestand,'') <> '') then 1 else 0 end as plandaten_bestand,a.rkv_id," & vbNewLine
		sql += " alle.pdef,COUNT(alle.pdef)as cnt,tabg.cnttabg,a.projektleiter as pnrProjektleiter,alle.veranw_pnr," & vbNewLine
		sql += " case when tabg.cnttabg = 1 then case when tabg.cnttabg <> COUNT(alle.pdef) then 100 else 1 end else case when tabg.cnttabg IS null then 100 else 1 end end as sortierungStatus " & vbNewLine
		sql += " ,convert(date,datum.beginn) as projektbeginn,isnull(tabg.ende,'00000000') as projektende" & vbNewLine
		sql += ",'' as tatsaechlichekostenges,frei.cntfrei" & vbNewLine
		'Neu für die Sortierung der einzelnen Projekte

		sql += ",case when (( isnull(Bezugsgroessen_vollstaendig,0) = 0) or" & vbNewLine
		' offen is 1 as soon as one of the four checks fails. A project with everything complete
		' except the plan-data text is therefore still open.
		sql += "( isnull(Plandaten_vollstaendig,0) = 0) or" & vbNewLine
		sql += "( case when(isnull(a.plandaten_bestand,'') <> '') then 1 else 0 end = 0) or" & vbNewLine
		sql += "( isnull(bauleiter_vollstaendig,0) = 0)) then 1 else 0 end as offen" & vbNewLine
		' systemstatus comes from the FREI subquery, so it holds the FREI status text or NULL.
		sql += ",Frei.stat as systemstatus,obj.cafm_betr as fmsbearbeiter, obj.cafm_betr" & vbNewLine

		sql += "   from " & vbNewLine
		sql += "(" & vbNewLine
		sql += "	select" & vbNewLine
		sql += "	substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
		sql += "	from T_BAUP_SAP_PROJEKTE " & vbNewLine
		sql += "	group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
		sql += ") as alle" & vbNewLine
		sql += "left join" & vbNewLine
		sql += "(" & vbNewLine
		sql += "	  select pdef,COUNT(pdef) as cnttabg,alle.ende from" & vbNewLine
		sql += "	  (" & vbNewLine
		sql += "		  select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR,MAX(ende) as ende" & vbNewLine
		sql += "		  from T_BAUP_SAP_PROJEKTE" & vbNewLine
		sql += "		  where ltrim(Systemstatus)='TABG'" & vbNewLine
		sql += "		  group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
		sql += "	  ) as alle" & vbNewLine
		sql += "	  group by pdef,alle.ende" & vbNewLine
		sql += ") as tabg on alle.pdef = tabg.pdef " & vbNewLine

		sql += "left join" & vbNewLine
		sql += "(" & vbNewLine
		sql += "	  select pdef,COUNT(pdef) as cntfrei,alle.ende,stat from" & vbNewLine
		sql += "	  (" & vbNewLine
		sql += "		  select substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18) as pdef,Systemstatus as stat,T_BAUP_SAP_PROJEKTE.Veranw_PNR,MAX(ende) as ende" & vbNewLine
		sql += "		  from T_BAUP_SAP_PROJEKTE" & vbNewLine
		sql += "		  where ltrim(Systemstatus)='FREI'" & vbNewLine
		sql += "		  group by substring(T_BAUP_SAP_PROJEKTE.Projektdefinition,4,18),Systemstatus,T_BAUP_SAP_PROJEKTE.Veranw_PNR" & vbNewLine
		sql += "	  ) as alle" & vbNewLine
		sql += "	  group by pdef,alle.ende,stat" & vbNewLine
		sql += ") as Frei on alle.pdef = frei.pdef " & vbNewLine
		sql += "left join " & vbNewLine
		sql += "(" & vbNewLine
		sql += "	select  substring(c.Projektdefinition,4,7) as pdef,min(beginn) as beginn from T_BAUP_SAP_PROJEKTE c" & vbNewLine
		sql += "	group by substring(c.Projektdefinition,4,7)" & vbNewLine
		sql += ") as datum on alle.pdef = datum.pdef" & vbNewLine
		sql += "left join T_BAUP_PROJEKTDATEN  a on alle.pdef = a.Projektnr " & vbNewLine
		sql += "left join T_OBJEKT as obj on obj.LIEGID = a.RKV_ID" & vbNewLine
		sql += "group by a.autoid,a.Projektbeginn,a.Projektende, a.bauleiter_vollstaendig,a.Bezugsgroessen_vollstaendig,a.plandaten_vollstaendig," & vbNewLine
		sql += "a.projektnr,alle.pdef, tabg.cnttabg,a.Projektname,a.rkv_id,a.projektleiter,alle.veranw_pnr,a.plandaten_bestand " & vbNewLine
		sql += ",datum.beginn,tabg.ende,frei.cntfrei,Frei.stat,obj.cafm_betr" & vbNewLine

		sql += ") as pro" & vbNewLine
		' The property is joined on the first six characters of the project's RKV_ID. The final
		' sort uses its Wirtschaftskoerper column.
		sql += "left join T_LIEGENSCHAFT as lig on left(pro.RKV_ID,6) = lig.LIEGID" & vbNewLine
		sql += "where 1=1 " & vbNewLine
		If sqlFilter <> "" Then
			sql += " AND " & sqlFilter & vbNewLine
		End If
		sql += "order by Wirtschaftskoerper,Projektname" & vbNewLine

		Return ds.RunQuery(sql)
	End Function


#End Region

#Region "Stammdaten"
	Public Shared Sub InsertLookup(ds As TORTERIO.XMLStructure.TORTERIODataSource, lookuptyp As String, lookupeintrag As String, pautoId As Integer)
		Try
			' The parent id is concatenated as an integer, while type and text are bound as
			' parameters.
			Dim sql As String = "insert into t_baup_lookup(lookuptyp,lookupeintrag,pautoid) values(@typ,@eintrag," & pautoId & ")"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@typ", lookuptyp), ds.GetNewParameter("@eintrag", lookupeintrag))
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	''' <summary>
	''' Renames an entry only while its stored text still equals lookupeintragAlt. If the text
	''' changed in the meantime, zero rows are updated and the function still returns True. The row
	''' must carry the columns "short" and "autoid", which are the names GetLookupdaten gives them.
	''' </summary>
	Public Shared Function UpdateLookup(ds As TORTERIO.XMLStructure.TORTERIODataSource, dr As DataRow, lookupeintragAlt As String) As Boolean
		Try
			Dim sql As String = "update t_baup_lookup set lookupEintrag=@neu where autoid=@id and lookupeintrag=@alt"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@neu", dr.Item("short")), ds.GetNewParameter("@id", dr.Item("autoid")), ds.GetNewParameter("@alt", lookupeintragAlt))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen. " + ex.Message, MsgBoxStyle.Critical)
			Return False
		End Try
	End Function
	Public Shared Function GetLookupdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, pautoid As Integer, lookuptyp As String) As DataTable
		Try
			' cnt counts the project-category assignments that use the entry.
			Dim sql As String = "select lookupeintrag as short,lookuptyp,autoid,pautoid,(select COUNT(autoid) from T_BAUP_KategorieProjekt b where b.LookupID = T_BAUP_LOOKUP.AutoID) as cnt" & vbNewLine
			sql += " from t_baup_lookup where pautoid=" & pautoid & " and lookuptyp=@typ order by short"
			Return ds.RunQuery(sql, ds.GetNewParameter("@typ", lookuptyp))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Trimmed name of the person for the property's first object row. pnr is set through ByRef
	''' only when a row exists and is left unchanged otherwise. Without a row, a fixed text is
	''' returned in place of a name. The join removes ';' from CAFM_BETR before matching PNR.
	''' </summary>
	Public Shared Function GetCAFMBetreuerByRKV_ID(ds As TORTERIO.XMLStructure.TORTERIODataSource, rkv_id As String, ByRef pnr As String) As String
		Try
			Dim sql As String = "select  CAFM_BETR,LIEGID ,rtrim(IDENT) AS ident,pnr from T_OBJEKT left join T_FMS_Person on replace(T_OBJEKT.CAFM_BETR,';','') = T_FMS_Person.PNR where LIEGID = @rkvid"
			Dim dt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@rkvid", rkv_id))
			Dim dr As DataRow = Nothing
			If dt.Rows.Count > 0 Then
				dr = dt.Rows(0)
			End If
			If dr Is Nothing Then
				Return "(Kein CAFM_Betreuer zugewiesen)"
			Else
				pnr = dr("pnr").ToString
				Return dr.Item("ident").ToString
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function

	''' <summary>
	''' Creates missing project rows from SAP data. Each eight-character number after the prefix
	''' that is not yet in T_BAUP_PROJEKTDATEN is matched to a property whose sapnr contains its
	''' first four characters, and the first property found is used. Numbers without a matching
	''' property are skipped and come up again on the next call. Apostrophes are removed from the
	''' name before storing.
	''' </summary>
	Public Shared Sub UpdateSAPnrLiegenschaft(ds As TORTERIO.XMLStructure.TORTERIODataSource)
		Try
			Dim sql As String = "select distinct SUBSTRING(projektdefinition,4,4) as sapnr,substring(projektdefinition,4,8) as projektdef,projektbezeichnung from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += " where convert(nvarchar,substring(projektdefinition,4,8))  not in (select projektnr from T_BAUP_PROJEKTDATEN)  order by projektbezeichnung"
			Dim dt As DataTable = ds.RunQuery(sql)

			For Each row As DataRow In dt.Rows
				sql = "select liegid from t_liegenschaft where sapnr like '%' + @sapnr + '%'"
				Dim l As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@sapnr", row.Item("sapnr").ToString))
				If l.Rows.Count > 0 Then
					sql = "insert into t_baup_projektdaten (projektnr,rkv_id,projektname) values(@projnr,@liegid,@name)"
					ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@projnr", row.Item("projektdef").ToString), ds.GetNewParameter("@liegid", l.Rows(0).Item("LiegID").ToString), ds.GetNewParameter("@name", row.Item("projektbezeichnung").ToString.Replace("'", "")))
				End If
			Next
		Catch ex As Exception
			MsgBox("Fehler beim Update. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
#End Region

#Region "Referatsleiter"
	Public Shared Function GetPrioritaet(ds As TORTERIO.XMLStructure.TORTERIODataSource, prioritaet As Integer, Tabellenname As String) As DataTable
		Try
			' Rows of the given table with exactly this priority. An empty result means no row
			' uses it yet.
			Dim sql As String = "select prioritaet from " & Tabellenname & " where prioritaet=" & prioritaet
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	''' <summary>
	''' The untyped parameters are Object, so ds and the table name are used late-bound. Returns the
	''' highest priority plus 1, or 1 when MAX gives NULL on an empty table; for example, priorities
	''' 1, 2 and 4 give 5. Exceptions are swallowed without a message and 0 is returned.
	''' </summary>
	Public Shared Function GetNextPrioritaet(ds, Tabellenname) As Integer
		Try
			Dim sql As String = "select max(prioritaet) as maxprior from " & Tabellenname
			Dim dr As DataRow = ds.GetFirstRow(sql)
			If Not IsDBNull(dr.Item("maxprior")) Then
				Return dr.Item("maxprior") + 1
			Else
				Return 1
			End If
		Catch ex As Exception

		End Try
	End Function

	Public Shared Function GetBauleiter(m_ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			' Distinct pairs of SAP responsible number and eight-character project number. Errors
			' are swallowed and Nothing is returned.
			Dim sql As String = "select distinct veranw_pnr,substring(Projektdefinition,4,8) as projektnr from t_baup_sap_projekte"
			Return m_ds.RunQuery(sql)
		Catch ex As Exception

		End Try
	End Function
	Public Shared Function GetFMSBearbeiter(m_ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			Dim sql As String = "select distinct cafm_betr,liegid from t_objekt where cafm_betr is not null"
			Return m_ds.RunQuery(sql)
		Catch ex As Exception

		End Try
	End Function
	Public Shared Function GetProjektBeginnEndeFromSAP(m_ds As TORTERIO.XMLStructure.TORTERIODataSource, projektnr As Integer) As DataRow
		Try
			' First distinct start and end pair. projektnr is concatenated unquoted, so the
			' database compares it with the text after the prefix.
			Dim sql As String = "select distinct beginn,ende from t_baup_sap_projekte where  substring(projektdefinition,4,len(projektdefinition)) = " & projektnr & ""
			sql += " and Projektdefinition <> 'UH.BUDGET0' and Projektdefinition <> 'LH.BUDGET0'"
			Return m_ds.GetFirstRow(sql)
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try
	End Function


	''' <summary>
	''' All project rows, or only those whose number is in the list. The string is placed between
	''' the parentheses unchanged, so it must already be a comma-separated list of quoted values
	''' such as 'A','B'.
	''' </summary>
	Public Shared Function GetProjektdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Optional ProjektIdsSQLIn As String = "") As DataTable
		Try
			Dim sql As String = "select * from t_baup_projektdaten a"
			If ProjektIdsSQLIn <> String.Empty Then
				sql += " WHERE projektnr in (" & ProjektIdsSQLIn & ")"
			End If
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	''' <summary>
	''' Referatsid &lt;&gt; Nothing is False for both Nothing and "", because VB compares Nothing as
	''' an empty string. In that case the function returns Nothing without querying; otherwise it
	''' returns the assigned leaders sorted by name.
	''' </summary>
	Public Shared Function GetReferatsleiterZuweisung(ds As TORTERIO.XMLStructure.TORTERIODataSource, Referatsid As String) As DataTable
		Try
			'in Verwendung
			If Referatsid <> Nothing Then
				Dim sql As String = "select RTRIM(ident) as identbauleiter,autoid from T_BAUP_REFERATSZUWEISUNGEN b left join T_FMS_Person a on a.PNR = b.BauleiterPNR where b.ReferatsleiterID=@refid"
				sql += " order by ident "
				Return ds.RunQuery(sql, ds.GetNewParameter("@refid", Referatsid))
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	Public Shared Sub DeleteReferatsleitungZuw(ds As TORTERIO.XMLStructure.TORTERIODataSource, AutoIDZuw As Integer)
		'in Verwendung
		Try
			Dim sql As String = "delete from T_BAUP_REFERATSZUWEISUNGEN where autoid=" & AutoIDZuw
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Sub InsertReferatsleitungZuw(ds As TORTERIO.XMLStructure.TORTERIODataSource, ReferatsleiterID As String, bauleiterzuweisung As String)
		Try
			' There is no existence check, so the same leader can be assigned to a head twice.
			Dim sql As String = "insert into  T_BAUP_REFERATSZUWEISUNGEN  (referatsleiterid,bauleiterpnr) values (@refid,@bauleiter)"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@refid", ReferatsleiterID), ds.GetNewParameter("@bauleiter", bauleiterzuweisung))
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub
	Public Shared Sub InsertReferatsleiter(ds As TORTERIO.XMLStructure.TORTERIODataSource, ReferatsleiterPNR As String)
		Try
			Dim sql As String = "insert into  T_BAUP_REFERATSLEITER  ( referatsleiterpnr) values (@pnr  )"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@pnr", ReferatsleiterPNR))
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Shared Function GetReferatsPNRbyAutoID(ds As TORTERIO.XMLStructure.TORTERIODataSource, autoid As Integer) As DataTable
		Try
			Dim sql As String = "select referatsleiterpnr from T_BAUP_REFERATSLEITER where autoid=" & autoid

			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Function
	Public Shared Sub DeleteReferatsleiter(ds As TORTERIO.XMLStructure.TORTERIODataSource, ReferatsleiterID As Integer)
		Try
			' Assignments are deleted before the head, so no assignment row keeps the removed
			' head's id.
			Dim sql As String = "delete from T_BAUP_REFERATSZUWEISUNGEN where referatsleiterid in (select autoid from T_BAUP_REFERATSLEITER  where autoid= " & ReferatsleiterID & ")"
			ds.ExcecuteNonQuery(sql)
			sql = "delete from  T_BAUP_REFERATSLEITER  where autoid= " & ReferatsleiterID
			ds.ExcecuteNonQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " + ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

#End Region

#Region "offene Projekte"
	Public Shared Function GetOffeneProjekte(ds As TORTERIO.XMLStructure.TORTERIODataSource, Liegid As String, ErledigteAnzeigen As Boolean) As DataTable
		Try
			Dim sql As String = "Select t_baup_offene_Projekte.*,lieg.wirtschaftskoerper from t_baup_offene_Projekte" & vbNewLine
			sql += " left join t_liegenschaft lieg on lieg.liegid= t_baup_offene_projekte.liegid where 1=1" & vbNewLine
			If Liegid <> -1 Then
				sql += "and  t_baup_offene_Projekte.liegid=@liegid" & vbNewLine
			End If
			If ErledigteAnzeigen = False Then
				sql += " and (len(t_baup_offene_projekte.erledigtam) = 0 or t_baup_offene_projekte.erledigtam is null  )"
			End If
			Return ds.RunQuery(sql, ds.GetNewParameter("@liegid", Liegid))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " + ex.Message, vbCritical)
		End Try
	End Function
	'neuer Eintrag
	Public Shared Function InsertOffenesProjekt(ds As TORTERIO.XMLStructure.TORTERIODataSource, Beschreibung As String, LIEGID As String) As Boolean
		Try
			' Only description and property are written on insert.
			Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "t_baup_offene_projekte")
			im.AddDataParameter("beschreibung", Beschreibung)
			im.AddDataParameter("liegid", LIEGID)
			im.PerformInsert()
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	''' <summary>
	''' Updates an open item and then keeps its reminder in step. Nullable dates are added only when
	''' they have a value, so an empty date leaves the stored value unchanged rather than clearing
	''' it. The change user and change time are always written. If the update throws, no reminder
	''' call follows.
	''' </summary>
	Public Shared Function UpdateOffenesProjekt(ds As TORTERIO.XMLStructure.TORTERIODataSource, Autoid As Integer, Meldedatum As Nullable(Of DateTime), GemeldetVon As String, BearbeitetVon As String, Datenpfad As String, Erinnerung As Nullable(Of DateTime), ErledigtAm As Nullable(Of DateTime), ErledigtVon As String _
											, Anmerkung As String, UserID As Integer, Beschreibung As String, Optional ZuIDText As String = "") As Boolean
		Try
			Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "t_baup_offene_projekte")

			If Meldedatum.HasValue Then
				im.AddDataParameter("Meldedatum", Meldedatum)
			End If

			im.AddDataParameter("GemeldetVon", GemeldetVon)
			im.AddDataParameter("BearbeitetVon", BearbeitetVon)
			im.AddDataParameter("Datenpfad", Datenpfad)

			If Erinnerung.HasValue Then
				im.AddDataParameter("Erinnerung", Erinnerung)
			End If

			If ErledigtAm.HasValue Then
				im.AddDataParameter("ErledigtAm", ErledigtAm)
			End If

			im.AddDataParameter("ErledigtVon", ErledigtVon)
			im.AddDataParameter("Anmerkung", Anmerkung)
			im.AddDataParameter("chuid", UserID)
			im.AddDataParameter("chdat", Now)
			im.AddDataParameter("Beschreibung", Beschreibung)
			im.AddWhereParameter("autoid", Autoid)
			im.PerformUpdate()

			If Not ErledigtAm.HasValue Then
				' An item without ErledigtAm gets its reminder event handled and its dates saved.
				' The reminder time is passed as yyyyMMddHHmmss, or as empty text when none is
				' set. A completed item has its event aborted instead.
				Dim terminpara As New TORTERIO.BLL.PM.Parameters.Termin("", "Erinnerung an offenes Projekt " & Beschreibung, "Projektmanagement", "Offene Projekte", Autoid,
										   ZuIDText, If(Erinnerung.HasValue, Erinnerung.Value.ToString("yyyyMMddHHmmss"), String.Empty))
				TORTERIO.BLL.FMTerminLayer.HandleTerminEvent(ds, terminpara, DRARALIOSecurityProvider.CurrentUser.ID)
				TORTERIO.BLL.FMTerminLayer.SaveDates(ds, "Projektmanagement", "Offene Projekte", Autoid, ZuIDText, Erinnerung)
			Else
				TORTERIO.PM.Runtime.ClientInterface.PMClient.AbortEvent(ds, "Projektmanagement", "Offene Projekte", Autoid)
			End If

			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	Public Shared Function DeleteOffenesProjektByAutoid(ds As TORTERIO.XMLStructure.TORTERIODataSource, Autoid As Integer) As Boolean
		Try
			' Deletes the row, then aborts its reminder using the same three keys and autoid that
			' UpdateOffenesProjekt uses.
			Dim sql As String = "delete from t_baup_offene_projekte where autoid=" & Autoid
			ds.ExcecuteNonQuery(sql)
			TORTERIO.PM.Runtime.ClientInterface.PMClient.AbortEvent(ds, "Projektmanagement", "Offene Projekte", Autoid)
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
#End Region

#Region "Projektstammdaten"
	Public Shared Function GetProjektstammdatenByProjektnr(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String) As DataTable
		Try
			' Master data per symbol with both company names joined. The Ansprechpartner columns
			' are aliased ansprechpartnerID1 and ID2, the names UpdateProjektstammdaten reads back
			' from the row.
			Dim sql As String = "select baup.*,firma1.firma as Firmenname1,baup.firma as firmenid,firma2.firma as Firmenname2 " & vbCrLf
			sql += ",Ansprechpartner as ansprechpartnerID1, Ansprechpartner2 as ansprechpartnerid2" & vbCrLf
			sql += " from t_baup_projektstammdaten baup" & vbCrLf
			sql += "left join T_FIRMENVERWALTUNG firma1 on firma1.autoID = baup.Firma" & vbCrLf
			sql += "left join T_FIRMENVERWALTUNG firma2 on firma2.autoID = baup.Firma2" & vbCrLf
			sql += " where Projektnr =@projnr" & vbCrLf
			sql += " order by symbol"
			Return ds.RunQuery(sql, ds.GetNewParameter("@projnr", Projektnr))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	'neuer Eintrag
	Public Shared Function InsertProjektstammdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String, Symbol As String) As Boolean
		Try
			' Symbols are unique per project. An existing pair shows a notice and returns False
			' without inserting.
			Dim sqlCheck As String = "select * from t_baup_projektstammdaten where symbol=@symbol and projektnr=@projnr"
			If ds.RunQuery(sqlCheck, ds.GetNewParameter("@symbol", Symbol), ds.GetNewParameter("@projnr", Projektnr)).Rows.Count = 0 Then
				Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "t_baup_projektstammdaten")
				im.AddDataParameter("symbol", Symbol)
				im.AddDataParameter("projektnr", Projektnr)
				im.AddDataParameter("CRUID", DRARALIOSecurityProvider.CurrentUser.ID)
				im.AddDataParameter("CRDAT", Now)
				im.PerformInsert()
				Return True
			Else
				MsgBox("Symbol bereits vorhanden.", vbInformation)
				Return False
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	''' <summary>
	''' Writes every editable column from the row, mapping the aliased ansprechpartnerid1 and 2 back
	''' to Ansprechpartner and Ansprechpartner2. It also stamps the change user and time, and the
	''' row's autoid selects the record.
	''' </summary>
	Public Shared Function UpdateProjektstammdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, dr As DataRow) As Boolean
		Try
			Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "t_baup_projektstammdaten")
			im.AddDataParameter("Symbol", dr.Item("Symbol"))
			im.AddDataParameter("Beschreibung", dr.Item("Beschreibung"))
			im.AddDataParameter("Auftragssumme", dr.Item("Auftragssumme"))
			im.AddDataParameter("Auftragssumme2", dr.Item("Auftragssumme2"))
			im.AddDataParameter("Auftragssumme3", dr.Item("Auftragssumme3"))
			im.AddDataParameter("BewilligteSumme", dr.Item("BewilligteSumme"))
			im.AddDataParameter("BewilligungDurch", dr.Item("BewilligungDurch"))
			im.AddDataParameter("BewilligteSumme2", dr.Item("BewilligteSumme2"))
			im.AddDataParameter("BewilligungDurch2", dr.Item("BewilligungDurch2"))
			im.AddDataParameter("BewilligteSumme3", dr.Item("BewilligteSumme3"))
			im.AddDataParameter("BewilligungDurch3", dr.Item("BewilligungDurch3"))
			im.AddDataParameter("Firma", dr.Item("Firma"))
			im.AddDataParameter("Ansprechpartner", dr.Item("Ansprechpartnerid1"))
			im.AddDataParameter("Firma2", dr.Item("Firma2"))
			im.AddDataParameter("Ansprechpartner2", dr.Item("Ansprechpartnerid2"))
			im.AddDataParameter("CHUID", DRARALIOSecurityProvider.CurrentUser.ID)
			im.AddDataParameter("CHDAT", Now)
			im.AddWhereParameter("autoid", dr.Item("autoid"))
			im.PerformUpdate()
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	Public Shared Function DeleteProjektStammdaten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Autoid As Integer) As Boolean
		Try
			Dim sql As String = "delete from t_baup_projektstammdaten where autoid=" & Autoid
			ds.ExcecuteNonQuery(sql)
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function

	''' <summary>
	''' Estimated cost from the first row for the number, or 0 when no row exists. IsDBNull on a
	''' DataRow object is False, so the choice rests on row IsNot Nothing.
	''' </summary>
	Public Shared Function GetProjektSchaetzkostenByProjektnr(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String) As Double
		Try
			Dim sql As String = "select schaetzkosten from T_BAUP_PROJEKTSTAMMDATEN_KOSTEN where projektnr=@projnr"
			Dim dt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@projnr", Projektnr))
			Dim row As DataRow = Nothing
			If dt.Rows.Count > 0 Then
				row = dt.Rows(0)
			End If
			If Not IsDBNull(row) AndAlso row IsNot Nothing Then
				Return row.Item("schaetzkosten")
			Else
				Return 0.0
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	''' <summary>
	''' Sum of abg_gesamt over rows whose definition ends with the number and whose PSP id is
	''' exactly ten characters long. The year filter is left out when UseAlleJahre is True. SUM
	''' always yields one row, NULL when nothing matches, and that NULL becomes 0.
	''' </summary>
	Public Shared Function GetProjektTatsaechlichekostenByProjektnr(ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String, Jahr As String, UseAlleJahre As Boolean) As Double
		Try
			Dim sql As String = "select sum(abg_gesamt) as geskosten from T_BAUP_SAP_PROJEKTE" & vbNewLine
			sql += " where projektdefinition like '%' + @projnr" & "  and len(PSP_Element_Identifikation) = 10" & vbNewLine
			If UseAlleJahre = False Then
				sql += " and jahr=@jahr" & vbNewLine
			End If
			Dim row As DataRow = ds.RunQuery(sql, ds.GetNewParameter("@projnr", Projektnr), ds.GetNewParameter("@jahr", Jahr)).Rows(0)
			If Not IsDBNull(row.Item("geskosten")) AndAlso row IsNot Nothing Then
				Return row.Item("geskosten")
			Else
				Return 0.0
			End If
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function

	''' <summary>
	''' Upsert keyed on the project number: projektnr goes into the data on insert and into the
	''' WHERE on update.
	''' </summary>
	Public Shared Function InsUpdSchaetzkosten(ds As TORTERIO.XMLStructure.TORTERIODataSource, Schaetzkosten As Double, Projektnr As String) As Boolean
		Try
			Dim sql As String = "select * from T_BAUP_PROJEKTSTAMMDATEN_KOSTEN where projektnr=@projnr"
			Dim dt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@projnr", Projektnr))
			Dim inup As New TORTERIO.BLL.InsertUpateManager(ds, "T_BAUP_PROJEKTSTAMMDATEN_KOSTEN")
			inup.AddDataParameter("Schaetzkosten", Schaetzkosten)
			If dt.Rows.Count = 0 Then
				inup.AddDataParameter("projektnr", Projektnr)
				inup.PerformInsert()
			Else
				inup.AddWhereParameter("projektnr", Projektnr)
				inup.PerformUpdate()
			End If
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Insert/Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function

#End Region

#Region "Projektvorlagen"
	Public Shared Function UpdateProjektVorlagen(ds As TORTERIO.XMLStructure.TORTERIODataSource, dr As DataRow) As Boolean
		Try
			Dim im As New TORTERIO.BLL.InsertUpateManager(ds, "T_BAUP_VORLAGEN")
			im.AddDataParameter("beschreibung1", dr.Item("Beschreibung1"))
			im.AddDataParameter("beschreibung2", dr.Item("Beschreibung2"))
			im.AddDataParameter("CHUID", DRARALIOSecurityProvider.CurrentUser.ID)
			im.AddDataParameter("CHDAT", Now)
			im.AddWhereParameter("autoid", dr.Item("autoid"))
			im.PerformUpdate()
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function

	Public Shared Function GetAlleProjektnr(m_ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			Dim sql As String = "select distinct PSP_Element_Identifikation from T_BAUP_SAP_PROJEKTE"
			Return m_ds.RunQuery(sql)
		Catch ex As Exception
			' Errors here are logged under the ucKostenDef type instead of shown. The function
			' then returns Nothing.
			TORTERIO.LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Auslesen der Daten", ex)
		End Try
	End Function

	Public Shared Function GetAlleProjektID1(m_ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String) As DataTable
		Try
			' Matches ids that contain the number as a whole segment between dots. For example,
			' 'x.12.y' matches 12, but 'x.123.y' does not.
			Dim sql As String = "select distinct PSP_Element_Identifikation from T_BAUP_SAP_PROJEKTE where PSP_Element_Identifikation like '%.' + @projnr + '.%'"
			Return m_ds.RunQuery(sql, m_ds.GetNewParameter("@projnr", Projektnr))
		Catch ex As Exception
			TORTERIO.LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Auslesen der Daten", ex)
		End Try
	End Function
	Public Shared Function GetPsp_BezByProjektnr(m_ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String) As String
		Try
			' Description of the first PSP element whose id ends with the number; "" when none
			' matches and Nothing after an error.
			Dim sql As String = "select psp_bezeichnung from T_BAUP_SAP_PROJEKTE where PSP_Element_Identifikation like '%' + @projnr"
			Dim dt As DataTable = m_ds.RunQuery(sql, m_ds.GetNewParameter("@projnr", Projektnr))
			If dt.Rows.Count > 0 Then
				Return dt.Rows(0).Item("psp_bezeichnung").ToString
			Else
				Return ""
			End If
		Catch ex As Exception
			TORTERIO.LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Auslesen der Daten", ex)
		End Try
	End Function

	Public Shared Function GetDatenByProjektnr(m_ds As TORTERIO.XMLStructure.TORTERIODataSource, Projektnr As String) As DataTable
		Try
			Dim sql As String = "select * from T_BAUP_SAP_PROJEKTE where PSP_Element_Identifikation like '%' + @projnr"
			Dim dt As DataTable = m_ds.RunQuery(sql, m_ds.GetNewParameter("@projnr", Projektnr))
			' When no id ends with the number, the If is skipped and the function returns Nothing
			' rather than an empty table.
			If dt.Rows.Count > 0 Then
				Return dt
			End If
		Catch ex As Exception
			TORTERIO.LogHandler.LogError(GetType(ucKostenDef), "Fehler beim Auslesen der Daten", ex)
		End Try
	End Function


	Public Shared Function GetVorlagen(ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			' Top-level templates, meaning rows without a second-level id.
			Dim sql As String = "select * from T_BAUP_VORLAGEN where len(ebene2) = 0 or ebene2 is null"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	Public Shared Function GetVorlagenByIDs(ds As TORTERIO.XMLStructure.TORTERIODataSource, EbeneID1 As String, EbeneID2 As String) As DataTable
		Try
			Dim sql As String = "select * from T_BAUP_VORLAGEN where Ebene1=@id1"
			' @id2 is always bound but only referenced when EbeneID2 is not empty. An empty
			' EbeneID2 returns the level-1 row together with all rows below it.
			If EbeneID2 <> String.Empty Then
				sql += " and Ebene2=@id2"
			End If
			Return ds.RunQuery(sql, ds.GetNewParameter("@id1", EbeneID1), ds.GetNewParameter("@id2", EbeneID2))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
	Public Shared Function DeleteProjektvorlagen(ds As TORTERIO.XMLStructure.TORTERIODataSource, VorlagenAutoID As Integer, id1 As String, id2 As String) As Boolean
		Try
			Dim sql As String = ""
			' With an empty id2, every template sharing Ebene1 is deleted, including all its
			' sub-rows. Otherwise only the row with VorlagenAutoID goes. @id1 is bound in both
			' cases.
			If id2 = String.Empty Then
				sql = "delete from T_BAUP_VORLAGEN where Ebene1=@id1" & vbCrLf
			Else
				sql = "delete from T_BAUP_VORLAGEN where autoid=" & VorlagenAutoID & vbCrLf
			End If
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@id1", id1))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen. " & ex.Message, MsgBoxStyle.Critical)
			Return False
		End Try
	End Function

	Public Shared Function UpdateProjektStatus(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektNR As String, StatusText As String) As Boolean
		Try
			' Sets the status on every SAP row whose definition ends with ProjektNR, so all PSP
			' elements of the project change together.
			Dim sql As String = "update t_baup_sap_projekte set systemstatus=@status where projektdefinition like '%' + @projnr"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@status", StatusText), ds.GetNewParameter("@projnr", ProjektNR))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function

	''' <summary>
	''' Writes name, responsible person and grouping to every SAP row whose definition ends with
	''' Projektdef. The person number is stored without semicolons and with "1" appended, so "123;"
	''' becomes "1231". Start and end change only when ManuellBearbeitbar is True: CDate parses each
	''' string with the current culture and DateToString writes yyyyMMdd, or NULL when the matching
	''' Enable flag is False.
	''' </summary>
	Public Shared Function UpdateProjektdatenSAP_Projekte(ds As TORTERIO.XMLStructure.TORTERIODataSource, Bez As String, BauleiterPNR As String, Gruppierung As String, dtpBeginnEnable As Boolean, dtpProjektbeginn As String, dtpEndeEnable As Boolean,
										  dtpProjektende As String, Projektdef As String, ManuellBearbeitbar As Boolean) As Boolean
		Try
			Dim sql As String = "update t_baup_sap_projekte set projektbezeichnung=@bez,veranw_pnr=@pnr" & vbNewLine
			sql += ",gruppierung=@gruppierung" & vbNewLine
			If ManuellBearbeitbar = True Then
				If dtpBeginnEnable = True Then
					sql += ",Beginn='" & DateToString(CDate(dtpProjektbeginn)) & "' " & vbNewLine
				Else
					sql += ",Beginn = NULL" & vbNewLine
				End If
				If dtpEndeEnable = True Then
					sql += ",ende='" & DateToString(CDate(dtpProjektende)) & "'" & vbNewLine
				Else
					sql += ",ende = NULL" & vbNewLine
				End If
			End If
			sql += "where projektdefinition  like '%' + @projdef"
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@bez", Bez), ds.GetNewParameter("@pnr", BauleiterPNR.Replace(";", "") & "1"), ds.GetNewParameter("@gruppierung", Gruppierung), ds.GetNewParameter("@projdef", Projektdef))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Update der Daten. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function


#End Region

#Region "Projektgruppen"
	Public Shared Function DeleteGruppenZuweisung(ds As TORTERIO.XMLStructure.TORTERIODataSource, ZuwId As Integer) As Boolean
		Try
			Dim sql As String = "delete from T_BAUP_PROJEKTGRUPPEN_ZUW where autoid=" & ZuwId
			ds.ExcecuteNonQuery(sql)
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen der Zuweisung. " + ex.Message, MsgBoxStyle.Critical)
			Return False
		End Try
	End Function

	Public Shared Function GetProjektgruppen(ds As TORTERIO.XMLStructure.TORTERIODataSource) As DataTable
		Try
			Dim sql As String = "select * from t_baup_projektgruppen order by projektgruppenname"
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function

#End Region

#Region "RKV_ID Zuweisung"
	Public Shared Function InsertZuwProjektRKVIDS(ds As TORTERIO.XMLStructure.TORTERIODataSource, RKVID As String, ProjektID As Integer, GewerkID As Integer, ConfigID As Integer, UID As Integer) As Boolean
		Try
			' Adds a property-project pair only if it is missing and returns True either way, so
			' calling it twice still leaves one row.
			Dim sql As String = "select * from t_baup_zuweisungen_rkvids where rkvid=@rkvid and projektid=" & ProjektID
			Dim dt As DataTable = ds.RunQuery(sql, ds.GetNewParameter("@rkvid", RKVID))
			If dt.Rows.Count = 0 Then
				Dim inup As New TORTERIO.BLL.InsertUpateManager(ds, "t_baup_zuweisungen_rkvids")
				inup.AddDataParameter("projektid", ProjektID)
				inup.AddDataParameter("rkvid", RKVID)
				inup.AddDataParameter("gewerkid", GewerkID)
				inup.AddDataParameter("configid", ConfigID)
				inup.AddDataParameter("cruid", UID)
				inup.AddDataParameter("crdat", Now)
				inup.PerformInsert()
			End If
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Einfügen der Zuweisungen. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	Public Shared Function DeleteZuwProjektRKVIDS(ds As TORTERIO.XMLStructure.TORTERIODataSource, RKVID As String, ProjektID As Integer) As Boolean
		Try
			Dim sql As String = "delete from t_baup_zuweisungen_rkvids where rkvid=@rkvid and projektid=" & ProjektID
			ds.ExcecuteNonQuery(sql, ds.GetNewParameter("@rkvid", RKVID))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Löschen der Zuweisungen. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
	Public Shared Function GetZugewFirmenByProjektID(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektID As Integer) As DataTable
		Try
			' The left join keeps an assignment even if its company row is gone; the company text
			' and id come out as firmenname and firmenid.
			Dim sql As String = "select *,firma as firmenname,t_firmenverwaltung.autoid as firmenid" & vbNewLine
			sql += " from t_baup_firmenzuw zuw left join t_firmenverwaltung on zuw.firmenid=t_firmenverwaltung.autoid" & vbNewLine
			sql += "where projektid = " & ProjektID
			Return ds.RunQuery(sql)
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function

	Public Shared Function GetBaupFirmenZuw(ds As TORTERIO.XMLStructure.TORTERIODataSource, ProjektID As Integer) As DataTable
		Try
			' The IN subquery returns each assigned company once, even when it is assigned to the
			' project several times.
			Dim sql As String = "SELECT Autoid As FirmenID, Firma
								FROM T_FIRMENVERWALTUNG
			WHERE AutoId IN (SELECT FirmenID FROM T_BAUP_FIRMENZUW WHERE ProjektID = @projektid)"
			Return ds.RunQuery(sql, ds.GetNewParameter("@projektid", ProjektID))
		Catch ex As Exception
			MsgBox("Fehler beim Auslesen der Daten. " & ex.Message, vbCritical)
		End Try
	End Function
#End Region

#Region "Helfer"
	Public Shared Function DateToString(Datum As Date) As String
		Try
			' Builds yyyyMMdd with zero padding: Right("00" & 3, 2) gives "03", so month 3 and day
			' 7 end in "0307". Years below 1000 produce fewer than four digits.
			Return Datum.Year & Right("00" & Datum.Month, 2) & Right("00" & Datum.Day, 2)
		Catch ex As Exception
			TORTERIO.LogHandler.ShowError(GetType(Dblayer), "Fehler beim Umwandeln von Datum in String. " & ex.Message, ex)
		End Try
	End Function
	Public Shared Function StringToDate(Datum As String) As Date
		Try
			' "NULL", empty text and "00000000" skip parsing and return the default Date value.
			' Otherwise characters 0-3 are the year, 4-5 the month and 6-7 the day. Shorter or
			' non-numeric text throws, is reported together with the input, and also yields the
			' default.
			If Datum <> "NULL" AndAlso Datum <> String.Empty AndAlso Datum <> "00000000" Then
				Return New Date(Datum.Substring(0, 4), Datum.Substring(4, 2), Datum.Substring(6, 2))
			End If
		Catch ex As Exception
			TORTERIO.LogHandler.ShowError(GetType(Dblayer), "Fehler beim Umwandeln von String in Datum. " & ex.Message & " " & Datum, ex)
		End Try
	End Function
#End Region

#Region "webAPI"
	Public Shared Function InsertAnsprechpartner(m_ds As TORTERIO.XMLStructure.TORTERIODataSource, firmenId As Integer, Ansprechperson As String, Email As String, Mobil As String,
										Anmerkung As String) As Boolean
		Try
			Dim sql As String = ""
			' The company id is concatenated and ansprechtyp is fixed at 10. Person, e-mail,
			' mobile and note are bound as parameters.
			sql = "insert into T_FIRMENVERWALTUNG_ANSPRECHPARTNER (firmenid,ansprechperson,email,mobil,anmerkung,ansprechtyp) values(" & firmenId & ",@person,@email,@mobil,@anmerkung,10)"
			m_ds.ExcecuteNonQuery(sql, m_ds.GetNewParameter("@person", Ansprechperson), m_ds.GetNewParameter("@email", Email), m_ds.GetNewParameter("@mobil", Mobil), m_ds.GetNewParameter("@anmerkung", Anmerkung))
			Return True
		Catch ex As Exception
			MsgBox("Fehler beim Insert der Auftragnehmer. " & ex.Message, vbCritical)
			Return False
		End Try
	End Function
#End Region

End Class
