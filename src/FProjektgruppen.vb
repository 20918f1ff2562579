' Lets the user assign projects to a project group by dragging them from one tree view into
' another. LoadTree fills trv1 with the fmsproject hierarchy. Under each class 2 node it adds the
' projects whose rkv_ID matches that node's RKV_KEY and that are not yet in the selected group.
' LoadTreeZuweisung fills trvZuw with one root for the group and its saved assignments. Drops
' change only the trees; cmdSave_Click then replaces the group's rows in T_BAUP_PROJEKTGRUPPEN_ZUW
' with the root's children, and cmdSave.Enabled serves as the marker for unsaved changes.
Imports GarlaRen.Dblayer
Imports TORTERIO
Imports TORTERIO.XMLStructure

Public Class FProjektgruppen
  Private m_ds As TORTERIODataSource
  Private m_dt As New DataTable
  ''' <summary>
  ''' Maps each fmsproject ID to its node, so a child can find its parent by ParentId while the tree
  ''' is built.
  ''' </summary>
  Private m_fmsNodes As New Dictionary(Of Integer, FmsNode)
  ''' <summary>
  ''' Root of trv1: the node whose parent ID is 0; if several qualify, the last one enumerated wins.
  ''' </summary>
  Private m_ParentNode As FmsNode
  Private m_projektID As Integer
  Private m_projektnr As Integer
  ''' <summary>
  ''' Text of the last non-root node clicked in trv1, used to find and select that node again after
  ''' the tree is rebuilt.
  ''' </summary>
  Private m_ParentNodeSuche As String

  Public Sub New(ByVal ds As TORTERIODataSource, ByVal ProjektID As Integer)
    InitializeComponent()
    m_ds = ds
    m_projektID = ProjektID
  End Sub
  Private Sub FProjektgruppen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' LoadTree runs before the combo is bound, so SelectedValue is still Nothing here and
      ' projects that belong to any group are left out.
      LoadTree()
      LoadCombo()
    Catch ex As Exception
      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Laden" & ex.Message, ex)
    End Try
  End Sub
  Private Sub LoadCombo()

    Try
      Dim dt As DataTable = GetProjektgruppen(m_ds)
      cmbProjektgruppen.DisplayMember = "projektgruppenname"
      cmbProjektgruppen.ValueMember = "autoid"
      cmbProjektgruppen.DataSource = dt
    Catch ex As Exception
      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Befüllen der Combo " & ex.Message, ex)
    End Try


  End Sub
  Private Sub LoadTree()
    Try

      Dim sql$

      sql = "select *,'' as pnr from fmsproject where classid in (31,30,2) order by nameSort"

      m_dt = m_ds.RunQuery(sql)
      ' Both the lookup and the tree are emptied first, so a rebuild never keeps nodes from an
      ' earlier run.
      m_fmsNodes.Clear()
      trv1.Nodes.Clear()

      For Each dr As DataRow In m_dt.Rows
        Dim neuerknoten As New FmsNode(CInt(dr("ID")), CInt(dr("ParentId")), dr)
        ' With duplicate IDs, the first row wins and later ones are dropped.
        If Not m_fmsNodes.ContainsKey(neuerknoten.ID) Then
          m_fmsNodes.Add(neuerknoten.ID, neuerknoten)
        End If
      Next


      Dim sqL2$ = ""
      ' Without a group, only projects in no group at all are offered; with a group, projects
      ' already in other groups still appear, but those in this group do not.
      If cmbProjektgruppen.SelectedValue Is Nothing Then
        sqL2 = "select * from t_baup_projektdaten where autoid not in (select projektid from T_BAUP_PROJEKTGRUPPEN_ZUW )"
      Else
        sqL2 = "select * from t_baup_projektdaten where autoid not in (select projektid from T_BAUP_PROJEKTGRUPPEN_ZUW where projektgruppenid=" & CInt(cmbProjektgruppen.SelectedValue) & ")"
      End If

      Dim dtProjekte As DataTable = m_ds.RunQuery(sqL2)


      For Each neuerknoten As FmsNode In m_fmsNodes.Values
        If neuerknoten.PID = 0 Then m_ParentNode = neuerknoten
        ' A node whose parent ID is not in the result set is never attached, so it stays hidden
        ' unless it is the root.
        If m_fmsNodes.ContainsKey(neuerknoten.PID) Then
          neuerknoten.Tag = neuerknoten.Row("RKV_KEY")
          m_fmsNodes(neuerknoten.PID).Nodes.Add(neuerknoten)

          If neuerknoten.Row("Classid") = 2 Then
            Dim rkv_Key$ = neuerknoten.Row("RKV_KEY")
            Dim AnzahlProjekte%

            ' Single quotes are doubled for the DataTable.Select expression, so a key O'B becomes
            ' rkv_ID='O''B'.
            AnzahlProjekte = dtProjekte.Select("rkv_ID='" & Replace(rkv_Key, "'", "''") & "'").Length


            If AnzahlProjekte > 0 Then

              Dim ProjektDaten() As System.Data.DataRow = dtProjekte.Select("rkv_ID='" & Replace(rkv_Key, "'", "''") & "'")

              For i As Integer = 0 To AnzahlProjekte - 1

                ' Project nodes are plain TreeNodes with image 2 and the project autoid as Tag;
                ' only nodes of that exact type can be dragged.
                Dim newNode As New TreeNode(ProjektDaten(i)("Projektname").ToString, 2, 2)
                newNode.Tag = ProjektDaten(i)("autoid")
                m_fmsNodes(neuerknoten.ID).Nodes.Add(newNode)

              Next

            End If

          End If
        End If

      Next

      If Not m_ParentNode Is Nothing Then
        Try
          trv1.Nodes.Add(m_ParentNode)
        Catch ex As Exception
          MsgBox("Fehler beim hinzufügen. 3" & ex.Message)
        End Try

      End If


    Catch ex As Exception
      MsgBox("Fehler beim laden des Trees" & ex.Message, MsgBoxStyle.Critical)
    End Try
  End Sub
  Private Sub LoadTreeZuweisung()
    Try
      trvZuw.Nodes.Clear()

      ' The root's key and text are the group name, and its Tag is the group id that the
      ' SelectedIndexChanged handler compares against.
      Dim rstNode As TreeNode = trvZuw.Nodes.Add(cmbProjektgruppen.Text, cmbProjektgruppen.Text, 32, 32)
      rstNode.Tag = cmbProjektgruppen.SelectedValue

      Dim sql$ = "select daten.projektname,zuw.autoid,zuw.projektid from T_BAUP_PROJEKTGRUPPEN_ZUW as zuw " & vbNewLine

      sql = sql & " left join t_baup_projektdaten daten on daten.autoid=zuw.ProjektID  where ProjektgruppenID=" & CInt(cmbProjektgruppen.SelectedValue) & vbNewLine
      sql &= " order by projektname"
      Dim dt As DataTable = m_ds.RunQuery(sql)

      For Each dr As DataRow In dt.Rows
        ' Each child's Name holds the assignment autoid and its Tag the project id; dropped nodes
        ' have an empty Name, which marks them as unsaved.
        Dim zuwNode As TreeNode = trvZuw.Nodes(0).Nodes.Add(dr("autoid"), dr("projektname"), 2, 2)
        zuwNode.Tag = dr("projektid")
      Next
      trvZuw.ExpandAll()

    Catch ex As Exception

      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Befüllen des Baumes " & ex.Message, ex)
    End Try
  End Sub
  Private Sub cmbProjektgruppen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjektgruppen.SelectedIndexChanged
    ' Reloading here would lose unsaved drops, so with pending changes both trees are left as they
    ' are and the combo goes back to the group the assignment tree shows (its root's Tag).
    If cmdSave.Enabled = True Then
      ' Setting SelectedValue back raises this event again, but then the values match and the
      ' handler leaves without a second message.
      If cmbProjektgruppen.SelectedValue <> trvZuw.Nodes(0).Tag Then
        MsgBox("Daten wurden noch nicht gespeichert.", MsgBoxStyle.Information)
        cmbProjektgruppen.SelectedValue = trvZuw.Nodes(0).Tag
      End If
      Exit Sub
    End If
    LoadTree()
    LoadTreeZuweisung()
    ' Re-selects the node the user last clicked, because the rebuild discards the old selection
    ' and expansion.
    FindKnotenRekursion(trv1.Nodes, m_ParentNodeSuche)
  End Sub

  Private Sub trv1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trv1.NodeMouseClick
    Try
      Dim rstNode As TreeNode = trv1.GetNodeAt(e.X, e.Y)
      ' Clicking the root is not recorded, so a reload never jumps back to the top node.
      If Not rstNode.Parent Is Nothing Then
        m_ParentNodeSuche = rstNode.Text
      End If

    Catch ex As Exception
      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler  " & ex.Message, ex)
    End Try
  End Sub


  Private Sub trv1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trv1.ItemDrag

    If e.Item.GetType.Name = "TreeNode" Then
      DoDragDrop(e.Item, DragDropEffects.Move)
    End If
  End Sub
  Private Sub trvZuw_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvZuw.DragEnter
    ' The format is the TreeNode type name that DoDragDrop stores for the dragged node; any other
    ' data is refused.
    If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
      e.Effect = DragDropEffects.Move
    Else
      e.Effect = DragDropEffects.None
    End If
  End Sub
  Public Sub trvZuw_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvZuw.DragOver
    If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
      Dim myTreeView As TreeView = CType(sender, TreeView)
      ' Drag coordinates are in screen units and must be converted before the node under the
      ' cursor is hit-tested.
      Dim pt As Point = myTreeView.PointToClient(New Point(e.X, e.Y))
      Dim NewNode As TreeNode = myTreeView.GetNodeAt(pt)
      If myTreeView.SelectedNode IsNot NewNode Then
        myTreeView.SelectedNode = NewNode
        Dim DragNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")
        ' Walks up from the hovered node; if the dragged node is that node or one of its
        ' ancestors, the drop is refused so a node never lands inside itself.
        While (NewNode IsNot Nothing)
          If NewNode Is DragNode Then
            e.Effect = DragDropEffects.None
            Exit Sub
          End If
          NewNode = NewNode.Parent
        End While
      End If
      e.Effect = DragDropEffects.Move
    End If
  End Sub

  Public Sub trvZuw_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvZuw.DragDrop
    If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
      Dim treeView1 As TreeView = CType(sender, TreeView)
      Dim DragNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)


      ' trvZuw stays empty until a group is loaded, so with no root there is nothing to attach to.
      If trvZuw.Nodes.Count > 0 Then


        Dim myTreeNode As TreeNode = trvZuw.Nodes(0)

        If Not myTreeNode Is Nothing AndAlso myTreeNode.Level = 0 AndAlso myTreeNode.GetType.Name = "TreeNode" Then
          ' Taking the node out of trv1 first is needed because a TreeNode can belong to only one
          ' tree; this also keeps the same project from being dropped twice.
          DragNode.Remove()

          If myTreeNode Is Nothing Then

            treeView1.Nodes.Add(DragNode)
          Else

            ' Wherever the mouse is released, the project always goes directly under the group
            ' root.
            myTreeNode.Nodes.Add(DragNode)
          End If


          DragNode.EnsureVisible()
          treeView1.SelectedNode = DragNode
          cmdSave.Enabled = True
          cmdVerwerfen.Enabled = True
        Else
          MsgBox("Projekt muss am Hauptknoten eingefügt/verschoben werden. ", MsgBoxStyle.Information)
        End If
      Else
        MsgBox("Um ein Projekt zuzuweisen müssen Sie zuerst eine Projektgruppe anlegen.", MsgBoxStyle.Information)
      End If



    End If
  End Sub
  Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
    Try

      ' Saving replaces the whole group: for example, group 5 with children tagged 12 and 40 gives
      ' one delete and then two inserts.
      Dim sql$ = "delete from T_BAUP_PROJEKTGRUPPEN_zuw where projektgruppenid=" & CInt(cmbProjektgruppen.SelectedValue)
      m_ds.ExcecuteNonQuery(sql)

      For Each trNode As TreeNode In trvZuw.Nodes(0).Nodes
        Dim sql2 As String = "insert into T_BAUP_PROJEKTGRUPPEN_zuw(projektid,projektgruppenid,chuid,chdat) " & vbNewLine
        ' Tag holds the project id for loaded and dropped nodes alike; the server's getdate()
        ' supplies the change date.
        sql2 = sql2 & "values (" & CInt(trNode.Tag) & "," & CInt(cmbProjektgruppen.SelectedValue) & "," & DRARALIOSecurityProvider.CurrentUser.ID & ",getdate())"
        m_ds.ExcecuteNonQuery(sql2)
      Next
      cmdSave.Enabled = False
      cmdVerwerfen.Enabled = False
      ' Reloaded so that the saved nodes carry their assignment autoid, which the delete needs.
      LoadTreeZuweisung()
    Catch ex As Exception
      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Speichern " & ex.Message, ex)
    End Try
  End Sub


  Private Sub cmdVerwalten_Click(sender As Object, e As EventArgs) Handles cmdVerwalten.Click
    If cmdSave.Enabled = True Then
      If MsgBox("Daten wurden noch nicht gespeichert." & vbNewLine & "Wollen Sie die Daten vor dem Öffnen speichern?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
        ' Passing Nothing as the event args is fine because cmdSave_Click does not read them.
        cmdSave_Click(Me, Nothing)
      End If
    End If
    Dim frmEdit As New FProjektgruppenEdit(m_ds)
    frmEdit.StartPosition = FormStartPosition.CenterParent
    frmEdit.ShowDialog()
    ' Rebinds the combo so groups created or renamed in the dialog appear.
    LoadCombo()
  End Sub

  Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
    Try

      If cmdSave.Enabled = True Then
        If MsgBox("Daten wurden noch nicht gespeichert." & vbNewLine & "Sollen die Daten vor dem Schließen gespeichert werden?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
          ' cmdSave_Click catches and reports its own errors, so the form closes even when saving
          ' has failed.
          cmdSave_Click(Me, Nothing)
          Close()
        Else
          Close()
        End If
      Else
        Close()
      End If


    Catch ex As Exception

      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Schließen des Fensters" & ex.Message, ex)
    End Try
  End Sub

  Private Sub cmdVerwerfen_Click(sender As Object, e As EventArgs) Handles cmdVerwerfen.Click
    ' Rebuilding both trees from the database puts dragged projects back into trv1 and drops the
    ' unsaved ones.
    LoadTree()
    LoadTreeZuweisung()
    cmdSave.Enabled = False
    cmdVerwerfen.Enabled = False
  End Sub

  Private Sub cmsDelZuweisung_Click(sender As Object, e As EventArgs) Handles cmsDelZuweisung.Click
    Try
      If MsgBox("Wollen Sie die Zuweisung wirklich entfernen? ", vbYesNo + vbQuestion) = vbYes Then
        Dim myNode As TreeNode = trvZuw.SelectedNode
        ' Nodes with an empty Name were dropped but never saved; they have no row, so they are
        ' only removed from the tree.
        If myNode.Name <> String.Empty Then
          DeleteGruppenZuweisung(m_ds, CInt(myNode.Name))
        End If
        myNode.Remove()
        LoadTree()
        ' After the rebuild the project is offered in trv1 again; its text is used to find and
        ' select it there.
        FindKnotenRekursion(trv1.Nodes, myNode.Text)

      End If

    Catch ex As Exception
      LogHandler.ShowError(GetType(FProjektgruppen), "Fehler beim Löschen einer Zuweisung " & ex.Message, ex)

    End Try
  End Sub

  Private Sub FindKnotenRekursion(ByVal trv As TreeNodeCollection, ByVal SearchKnotenName As String)
    Try

      For Each myNode As TreeNode In trv
        ' Every match is expanded and selected, so the last match in depth-first order ends up
        ' selected.
        If myNode.Text = SearchKnotenName Then
          myNode.Expand()
          Me.trv1.SelectedNode = myNode
        End If
        If myNode.Nodes.Count > 0 Then
          FindKnotenRekursion(myNode.Nodes, SearchKnotenName)
        End If

      Next

    Catch ex As Exception
      MsgBox("Fehler " & ex.Message(), MsgBoxStyle.Exclamation)
    End Try

  End Sub

  Private Sub trvZuw_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvZuw.NodeMouseClick
    Try
      ' Selects the clicked node for any button, so the context menu's delete acts on the node
      ' that was right-clicked; any errors are ignored.
      trvZuw.SelectedNode = trvZuw.GetNodeAt(e.X, e.Y)
    Catch


    End Try
  End Sub
End Class
