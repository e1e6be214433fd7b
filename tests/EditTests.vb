Imports Microsoft.Xna.Framework

''' <summary>The NPC's lists, its appearance and the head preview.</summary>
Public Class EditTests

    ' Mono's ToolTip.Show keeps a balloon's text as its target's tool tip while the pointer is over the target.
    Private Shared Sub PointAt(Target As Control)
        ' The point is the target's centre, from integer halves of its size, turned into screen
        ' coordinates.
        Cursor.Position = Target.PointToScreen(New Drawing.Point(Target.Width \ 2, Target.Height \ 2))
    End Sub

    ' Chooses the first entry of List that is not yet a row of Rows.
    Private Shared Sub ChooseNew(List As ComboBox, Rows As Control)
        ' An entry counts as a row when it equals the text of that row's first control. First
        ' throws if every entry is already a row.
        List.SelectedIndex = Enumerable.Range(0, List.Items.Count).First(Function(i) Not Rows.Controls.Cast(Of Control).Any(Function(Row) Row.Controls(0).Text = List.Items(i).ToString()))
    End Sub

    <Fact>
    Public Sub AddsAFactionItemSpellAndPackageAndDeletesARowWithTwoClicks()
        WithForm(
            Sub(Form)
                Form.tbcNPCDetails.SelectedTab = Form.tbpFactions
                ChooseNew(Form.cboFactionList, Form.flpFactions)
                Form.nudFactionRank.Value = 3
                Form.btnFactionAdd.PerformClick()
                ' New rows are appended, so the panel's last control is the one just added. Its
                ' first control shows the chosen entry and its second the rank or count.
                Dim Row As Control = Form.flpFactions.Controls.Cast(Of Control).Last
                Assert.Equal(Form.cboFactionList.SelectedItem.ToString(), Row.Controls(0).Text)
                Assert.Equal(3D, CType(Row.Controls(1), NumericUpDown).Value)

                Form.tbcNPCDetails.SelectedTab = Form.tbpInventory
                ChooseNew(Form.cboInventoryList, Form.flpInventory)
                Form.nudInventoryCount.Value = 5
                Form.btnInventoryAdd.PerformClick()
                Assert.Equal(5D, CType(Form.flpInventory.Controls.Cast(Of Control).Last.Controls(1), NumericUpDown).Value)

                Form.tbcNPCDetails.SelectedTab = Form.tbpSpells
                ChooseNew(Form.cboSpellList, Form.flpSpells)
                Form.btnSpellAdd.PerformClick()
                Assert.Equal(Form.cboSpellList.SelectedItem.ToString(), Form.flpSpells.Controls.Cast(Of Control).Last.Controls(0).Text)

                Form.tbcNPCDetails.SelectedTab = Form.tbpAIPacks
                ChooseNew(Form.cboAIPackList, Form.flpAIPacks)
                Form.btnAIPackAdd.PerformClick()
                Dim Package As Control = Form.flpAIPacks.Controls.Cast(Of Control).Last
                Assert.Equal(Form.cboAIPackList.SelectedItem.ToString(), Package.Controls(0).Text)

                ' Deleting takes two clicks: the first only arms the row's single button, turning
                ' its text to Confirm?, and the second removes the row.
                Dim Delete As Button = Package.Controls.OfType(Of Button).Single
                Delete.PerformClick()
                Assert.Equal("Confirm?", Delete.Text)
                Delete.PerformClick()
                Assert.DoesNotContain(Package, Form.flpAIPacks.Controls.Cast(Of Control))
            End Sub)
    End Sub

    <Fact>
    Public Sub AddChecksShowTheirBalloonAndAddNoRow()
        WithForm(
            Sub(Form)
                Dim Rows As Integer
                ' Check records the row count and points at the target so its balloon text can be
                ' read back as a tool tip. It then clicks Add and expects that message and no new
                ' row.
                Dim Check = Sub(Add As Button, Target As Control, Message As String, RowList As Control)
                                Rows = RowList.Controls.Count
                                PointAt(Target)
                                Add.PerformClick()
                                Assert.Equal(Message, Form.ttpEntryError.GetToolTip(Target))
                                Assert.Equal(Rows, RowList.Controls.Count)
                            End Sub

                Form.tbcNPCDetails.SelectedTab = Form.tbpFactions
                Form.cboFactionList.SelectedIndex = -1
                Check(Form.btnFactionAdd, Form.cboFactionList, "No faction selected.", Form.flpFactions)
                ' Adding a new faction once and then clicking Add again with it still selected
                ' gives the duplicate message.
                ChooseNew(Form.cboFactionList, Form.flpFactions)
                Form.btnFactionAdd.PerformClick()
                Check(Form.btnFactionAdd, Form.cboFactionList, "Duplicate faction selected.", Form.flpFactions)

                Form.tbcNPCDetails.SelectedTab = Form.tbpInventory
                ChooseNew(Form.cboInventoryList, Form.flpInventory)
                ' A count of zero is refused on the count box rather than on the item list.
                Form.nudInventoryCount.Value = 0
                Check(Form.btnInventoryAdd, Form.nudInventoryCount, "Zero quantity selected.", Form.flpInventory)

                ' With no NPC the tabs are disabled, so the button is clicked the only way left.
                Form.cboNPCs.SelectedIndex = -1
                Rows = Form.flpSpells.Controls.Count
                PointAt(Form.cboNPCs)
                Raise(Form.btnSpellAdd, "OnClick", EventArgs.Empty)
                Assert.Equal("No NPC selected.", Form.ttpEntryError.GetToolTip(Form.cboNPCs))
                Assert.Equal(Rows, Form.flpSpells.Controls.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteArmMovesToTheOtherRowAndTheTimerDisarmsIt()
        WithForm(
            Sub(Form)
                Form.tbcNPCDetails.SelectedTab = Form.tbpSpells
                ' Two new spells ensure there are at least two rows to arm.
                For i As Integer = 1 To 2
                    ChooseNew(Form.cboSpellList, Form.flpSpells)
                    Form.btnSpellAdd.PerformClick()
                Next
                Dim Buttons = Form.flpSpells.Controls.Cast(Of Control).Select(Function(Row) Row.Controls.OfType(Of Button).Single).ToList()
                Dim First As Button = Buttons(Buttons.Count - 2), Second As Button = Buttons.Last
                ' Arming the second row disarms the first. After the wait the timer has set the
                ' second back to Delete, so the next click only arms it again and no row goes.
                First.PerformClick()
                Second.PerformClick()
                Assert.Equal("Delete", First.Text)
                Assert.Equal("Confirm?", Second.Text)
                WaitFor(Function() Second.Text = "Delete", 10)
                Second.PerformClick()
                Assert.Equal(Buttons.Count, Form.flpSpells.Controls.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub HairColourReachesTheShadersAndGenderAndHeadPresetRebuildTheHead()
        WithForm(
            Sub(Form)
                Form.tbcNPCDetails.SelectedTab = Form.tbpAppearance
                Form.cboAHairColor.SelectedItem = "HairColor11Black"
                With Form.gdcPreviewPanel.CurrentModel.ModelStructure
                    ' The red is checked to three decimal places. Assert.Same shows the hair and
                    ' brows shaders share the one colour object, so a colour change reaches both.
                    Assert.Equal(20 / 127.5, .HairColor.R, 3)
                    Assert.Same(.HairColor, .HairPartsStructure(0).Shader.HairTintColor)
                    Assert.Same(.HairColor, .BrowsPartsStructure(0).Shader.HairTintColor)
                End With
                ' Changing gender rebuilds the head and hair with male parts and fills the facial
                ' hair list with male beards.
                Form.cboAGender.SelectedItem = "Male"
                Assert.Equal("MaleHeadNord", Form.gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure.Name)
                Assert.Equal("HairMaleNord10", Form.gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure(0).Name)
                Assert.Contains("BeardMaleHumanShort01", Form.cboAFacialHair.Items.Cast(Of String))
                ' A head preset takes that NPC's appearance, whose lips index is -1 (none).
                Form.cboAHead.SelectedItem = "Addvar [Addvar]"
                Assert.Equal("BeardMaleHumanShort01", Form.gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Single.Name)
            End Sub)
    End Sub

    <Fact>
    Public Sub SliderMovesAMorphedVertexByDeltaTimesScaleTimesAmountAndTheOtherSignTakesTheOppositeMorph()
        WithForm(
            Sub(Form)
                Dim Head As clsNPCHeadPartStructure = Form.gdcPreviewPanel.CurrentModel.ModelStructure.HeadStructure
                Dim Slide = Sub(Value As Integer)
                                Form.tkbANoseLongShort.Value = Value
                                Raise(Form.tkbANoseLongShort, "OnScroll", EventArgs.Empty)
                            End Sub
                ' Setting 0 first gives the unmorphed shape as Base. Each setting is then measured
                ' from Base, since the slider value is absolute and the earlier morph does not add
                ' up.
                Slide(0)
                Dim Base As List(Of clsVector3) = Head.Shape.Vertices.Select(Function(V) V.Clone).ToList()
                For Each Setting In {New With {.Value = 40, .Morph = "NoseShort"}, New With {.Value = -40, .Morph = "NoseLong"}}
                    Dim Morph As clsTriMorphRecord = Head.FaceMorphs.GetMorph(Setting.Morph)
                    ' The first vertex the morph moves in Y is checked, since a vertex whose Y is
                    ' left alone would prove nothing.
                    Dim Index As Integer = Enumerable.Range(0, Morph.Vertices.Count).First(Function(i) Morph.Vertices(i).Y <> 0)
                    Slide(Setting.Value)
                    ' The amount is the slider value over 100, so 40 and -40 both give 0.4, each
                    ' on its own morph. For example, a Y delta of 0.5 with scale 2 moves that
                    ' vertex by 0.4.
                    Assert.Equal(Base(Index).Y + Morph.Vertices(Index).Y * Morph.Scale * 0.4, Head.Shape.Vertices(Index).Y, 3)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub HairFixValueMovesOnlyTheChosenExternalPart()
        WithForm(
            Sub(Form)
                Form.tbcNPCDetails.SelectedTab = Form.tbpAppearance
                ' Turning on external hair selects HairFemaleNord04 as both the hair and the part
                ' the fix applies to.
                Form.chkAHairE.Checked = True
                Assert.Equal("HairFemaleNord04", Form.cboAHair.SelectedItem)
                Assert.Equal("HairFemaleNord04", Form.cboAHairFixPart.SelectedItem)
                Dim Parts = Form.gdcPreviewPanel.CurrentModel.ModelStructure.HairPartsStructure
                ' Exactly one hair part is external. A fix value of 2 must raise its first vertex
                ' by 2 in Z and leave the other part in place.
                Dim Chosen = Parts.Single(Function(P) P.External), Other = Parts.Single(Function(P) Not P.External)
                Dim ChosenZ As Single = Chosen.Shape.Vertices(0).Z, OtherZ As Single = Other.Shape.Vertices(0).Z
                Form.nudAHairFixUpDown.Value = 2
                Assert.Equal(ChosenZ + 2, Chosen.Shape.Vertices(0).Z, 3)
                Assert.Equal(OtherZ, Other.Shape.Vertices(0).Z, 3)
            End Sub)
    End Sub

    <Fact>
    Public Sub CustomFacialHairListsTheLooseBeardAndLoadsIt()
        WithForm(
            Sub(Form)
                Form.cboNPCs.SelectedItem = "Addvar [Addvar]"
                Form.tbcNPCDetails.SelectedTab = Form.tbpAppearance
                ' For Addvar, the external facial hair list selects the loose beard, and the
                ' preview loads it as an external part.
                Form.chkAFacialHairE.Checked = True
                Assert.Equal("BeardMaleHumanShort01", Form.cboAFacialHair.SelectedItem)
                Assert.True(Form.gdcPreviewPanel.CurrentModel.ModelStructure.FacialHairPartsStructure.Single.External)
            End Sub)
    End Sub

    <Fact>
    Public Sub PreviewDrawsOnItsTimerAndTheFirstEntryShowsTheHelpOnce()
        ' The pointer is parked off the preview first, so that only this test's moves enter it.
        Dim Away As New Drawing.Point(Screen.PrimaryScreen.Bounds.Right - 1, 0)
        WithForm(Sub(Form) Cursor.Position = Away)
        WithForm(
            Sub(Form)
                Dim Device = Form.gdcPreviewPanel.GraphicsDevice
                ' DrawnVertices is cleared first, so the wait only ends on a new draw. The device
                ' keeps the array it was given, so seeing the last hair mesh's own array means the
                ' draw reached it.
                Device.DrawnVertices = Nothing
                WaitFor(Function() Device.DrawnVertices Is Form.gdcPreviewPanel.CurrentModel.HairPartMeshes.Last.DrawVertex, 10)
                ' A head without a mouth part is rebuilt on a slider change and drawn too.
                With Form.gdcPreviewPanel
                    .CurrentModel.ModelStructure.MouthStructure = Nothing
                    .CurrentModel = New clsSkyrimModel(.CurrentModel.ModelStructure, Form.gdcPreviewPanel)
                End With
                Raise(Form.tkbANoseLongShort, "OnScroll", EventArgs.Empty)
                Device.DrawnVertices = Nothing
                WaitFor(Function() Device.DrawnVertices Is Form.gdcPreviewPanel.CurrentModel.HairPartMeshes.Last.DrawVertex, 10)

                ' Entries, leaves and help pop-ups are counted only from here on, so the earlier
                ' parking moves are not included.
                Dim Entries As Integer = 0, Leaves As Integer = 0, Shown As Integer = 0
                AddHandler Form.gdcPreviewPanel.MouseEnter, Sub() Entries += 1
                AddHandler Form.gdcPreviewPanel.MouseLeave, Sub() Leaves += 1
                AddHandler Form.ttpHelp.Popup, Sub() Shown += 1
                PointAt(Form.lblBalloonPlaceholder)
                WaitFor(Function() Entries = 1, 10)
                ' Once the pointer is over the preview, the help text is set on the placeholder
                ' label.
                Assert.Equal("Click and Drag to Rotate", Form.ttpHelp.GetToolTip(Form.lblBalloonPlaceholder))
                Dim Once As Integer = Shown
                Cursor.Position = Away
                WaitFor(Function() Leaves = 1, 10)
                PointAt(Form.lblBalloonPlaceholder)
                WaitFor(Function() Entries = 2, 10)
                ' The second entry must not show the help again: Shown has to be above zero and
                ' unchanged since the first entry.
                Assert.True(Once > 0 And Shown = Once)
                ' The pointer is left off the preview for whichever test runs next.
                Cursor.Position = Away
            End Sub)
    End Sub

    <Fact>
    Public Sub DragTurnsTheWorldByHalfTheClampedMouseOffset()
        WithForm(
            Sub(Form)
                Dim Panel = Form.gdcPreviewPanel
                ' Press at (100, 100) and drag to (500, 300), offsets of 400 and 200 pixels.
                ' Capture is set as a held button would set it.
                Raise(Panel, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
                Panel.Capture = True
                Raise(Panel, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 500, 300, 0))
                ' 150 degrees about Z and -40 about X are half of 300 and 80. By the test's name,
                ' the 400 and 200 pixel offsets are clamped to those before halving, with the
                ' vertical turn reversed.
                Dim Expected As Matrix = Matrix.CreateRotationZ(MathHelper.ToRadians(150)) * Matrix.CreateRotationX(MathHelper.ToRadians(-40))
                Assert.Equal(Expected.M11, Panel.Settings.World.M11, 4)
                Assert.Equal(Expected.M23, Panel.Settings.World.M23, 4)
                Assert.Equal(Expected.M32, Panel.Settings.World.M32, 4)
            End Sub)
    End Sub

End Class
