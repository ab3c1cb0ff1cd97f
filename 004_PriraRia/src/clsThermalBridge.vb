' Holds the linear thermal bridge (psi) values for seven junction types in two parallel sets, one
' with MC in every name and one without, and moves them between a FlexCell grid, the fields and a
' binary stream. For each junction a set keeps three things: the value the user typed (or the
' sentinel m_iDefault when there is none), the value used in calculations (the user value if there
' is one, otherwise a basConst default), and a flag from the "Accredited Detail?" column. The
' Initialise methods fill a grid from the fields, and after edits the Update methods read the grid
' back into the fields, but only while m_UpdateThermalBridge is True. Serialize and Deserialize
' write and read every field in one fixed order, and Deserialize also skips or re-defaults values
' depending on g_VersionNumber. CopyTo chains the two through a memory stream.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' Rows 1 to 7 of every grid, the 1-based local arrays, the field groups and each run of seven
''' stream values all use the same junction order: roof-wall, wall-ground floor, wall-wall,
''' wall-floor, lintel, sill, jamb.
''' </summary>
Public Class clsThermalBridge

  ''' <summary>
  ''' Column indices into the five-column grid (Cols = 4 + 1 gives indices 0 to 4). COL_CHECKED and
  ''' COL_EMPTY are separate columns, and the Initialise methods and HandleAccreditedAvailable make
  ''' exactly one of them visible.
  ''' </summary>
  Const COL_TEXT As Integer = 0
  Const COL_USERPSI As Integer = 1
  Const COL_CHECKED As Integer = 2
  Const COL_EMPTY As Integer = 3
  Const COL_VALUE As Integer = 4

  ''' <summary>
  ''' Sentinel meaning "no user value". 9999999 is below 2^24, so a Single holds it exactly and the
  ''' equality tests against it hold. A real user entry equal to it would be treated as no entry and
  ''' replaced by the default.
  ''' </summary>
  Private m_iDefault As Single = 9999999

  'user psi
  'the user psi
  'these are values entered by / given by the user
  Private m_SBEMJunctionRoofWallMCUserpsi As Single = m_iDefault
  ''' <summary>
  ''' Every user psi field starts at the sentinel, so a new instance shows 9999999 in the grid until
  ''' the first Update blanks it.
  ''' </summary>
  Private m_SBEMJunctionWallGrndMCUserpsi As Single = m_iDefault
  Private m_SBEMJunctionWallWallMCUserpsi As Single = m_iDefault
  Private m_SBEMJunctionWallFlrMCUserpsi As Single = m_iDefault
  Private m_SBEMJunctionLintelMCUserpsi As Single = m_iDefault
  Private m_SBEMJunctionSillMCUserpsi As Single = m_iDefault
  Private m_SBEMJunctionJambMCUserpsi As Single = m_iDefault

  ''' <summary>
  ''' Non-MC user values, handled the same way as the MC ones above but by UpdateThermalBridgesNonMC
  ''' and InitialiseNonMCThermalBridges.
  ''' </summary>
  Private m_SBEMJunctionRoofWallUserpsi As Single = m_iDefault
  Private m_SBEMJunctionWallGrndUserpsi As Single = m_iDefault
  Private m_SBEMJunctionWallWallUserpsi As Single = m_iDefault
  Private m_SBEMJunctionWallFlrUserpsi As Single = m_iDefault
  Private m_SBEMJunctionLintelUserpsi As Single = m_iDefault
  Private m_SBEMJunctionSillUserpsi As Single = m_iDefault
  Private m_SBEMJunctionJambUserpsi As Single = m_iDefault

  'these are the values used in the calculations
  Private m_SBEMJunctionRoofWallpsi As Single
  ''' <summary>
  ''' Read from outside only through the read-only properties. Only the Update methods and
  ''' Deserialize assign them.
  ''' </summary>
  Private m_SBEMJunctionWallGrndpsi As Single
  Private m_SBEMJunctionWallWallpsi As Single
  Private m_SBEMJunctionWallFlrpsi As Single
  Private m_SBEMJunctionLintelpsi As Single
  Private m_SBEMJunctionSillpsi As Single
  Private m_SBEMJunctionJambpsi As Single

  ''' <summary>
  ''' MC counterparts of the calculation values, filled by UpdateThermalBridgesMC or by the defaults
  ''' in Deserialize.
  ''' </summary>
  Private m_SBEMJunctionRoofWallMCpsi As Single
  Private m_SBEMJunctionWallGrndMCpsi As Single
  Private m_SBEMJunctionWallWallMCpsi As Single
  Private m_SBEMJunctionWallFlrMCpsi As Single
  Private m_SBEMJunctionLintelMCpsi As Single
  Private m_SBEMJunctionSillMCpsi As Single
  Private m_SBEMJunctionJambMCpsi As Single

  ''' <summary>
  ''' The flags are stored as Single numbers. The Update methods read them from the COL_CHECKED
  ''' cells, CheckAll sets them to 1, and Deserialize resets them to 0 for streams older than
  ''' version 39.
  ''' </summary>
  Private m_SBEMJunctionRoofWallChecked As Single
  Private m_SBEMJunctionWallGrndChecked As Single
  Private m_SBEMJunctionWallWallChecked As Single
  Private m_SBEMJunctionWallFlrChecked As Single
  Private m_SBEMJunctionLintelChecked As Single
  Private m_SBEMJunctionSillChecked As Single
  Private m_SBEMJunctionJambChecked As Single

  ''' <summary>
  ''' MC flags; Deserialize reads them from the stream only when g_VersionNumber is 39 or more.
  ''' </summary>
  Private m_SBEMJunctionRoofWall_MC_Checked As Single
  Private m_SBEMJunctionWallGrnd_MC_Checked As Single
  Private m_SBEMJunctionWallWall_MC_Checked As Single
  Private m_SBEMJunctionWallFlr_MC_Checked As Single
  Private m_SBEMJunctionLintel_MC_Checked As Single
  Private m_SBEMJunctionSill_MC_Checked As Single
  Private m_SBEMJunctionJamb_MC_Checked As Single

  ''' <summary>
  ''' Gate for both Update methods. When False they leave the grid and the fields untouched. It is
  ''' the last value Serialize writes.
  ''' </summary>
  Private m_UpdateThermalBridge As Boolean

  ''' <summary>
  ''' Shows the flag column or the blank column in its place, never both, using the same two
  ''' visibility lines that the Initialise methods run.
  ''' </summary>
  Public Sub HandleAccreditedAvailable(ByVal pGrid As FlexCell.Grid, ByVal pShowAccredited As Boolean)
    pGrid.Column(COL_CHECKED).Visible = pShowAccredited
    pGrid.Column(COL_EMPTY).Visible = Not pShowAccredited
  End Sub

  ''' <summary>
  ''' Reads the MC grid built by InitialiseMCThermalBridges back into the MC fields. For each row, a
  ''' blank or sentinel user cell yields the basConst MC default, and any other entry is used as
  ''' typed. The result is written into COL_VALUE, and the user value and flag are stored in the MC
  ''' fields.
  ''' </summary>
  Sub UpdateThermalBridgesMC(ByVal grid As FlexCell.Grid)
    ' Always paired with the ResumeLayout at the end, including when the gate is False and nothing
    ' else runs.
    grid.SuspendLayout()
    Dim row As Integer
    ' Dim psi(7) gives indices 0 to 7, so the arrays can be indexed by grid row; index 0, the
    ' header row, is never used.
    Dim psi(7) As Single
    Dim psiUsed(7) As Single
    Dim Checked(7) As Single
    Dim psiUser(7) As Single

    ' With the gate off, the grid keeps whatever the user typed, and the fields keep their earlier
    ' values.
    If (m_UpdateThermalBridge = True) Then
      psi(1) = basConst.SBEM_JUNCTION_ROOF_WALL_MC_PSI
      psi(2) = basConst.SBEM_JUNCTION_WALL_GRND_MC_PSI
      psi(3) = basConst.SBEM_JUNCTION_WALL_WALL_MC_PSI
      psi(4) = basConst.SBEM_JUNCTION_WALL_FLR_MC_PSI
      psi(5) = basConst.SBEM_JUNCTION_LINTEL_MC_PSI
      psi(6) = basConst.SBEM_JUNCTION_SILL_MC_PSI
      psi(7) = basConst.SBEM_JUNCTION_JAMB_MC_PSI
      psiUser(1) = m_SBEMJunctionRoofWallMCUserpsi
      psiUser(2) = m_SBEMJunctionWallGrndMCUserpsi
      psiUser(3) = m_SBEMJunctionWallWallMCUserpsi
      psiUser(4) = m_SBEMJunctionWallFlrMCUserpsi
      psiUser(5) = m_SBEMJunctionLintelMCUserpsi
      psiUser(6) = m_SBEMJunctionSillMCUserpsi
      psiUser(7) = m_SBEMJunctionJambMCUserpsi
      For row = 1 To 7

        'but also check that the user has not deleted the value the put in 
        psiUsed(row) = m_iDefault
        ' The two tests are joined with Or, not OrElse, so both are evaluated. The sentinel case
        ' occurs right after an Initialise method writes 9999999 into an unset row; the empty-text
        ' case occurs when the user clears a cell.
        If grid.Cell(row, COL_USERPSI).SingleValue = m_iDefault Or grid.Cell(row, COL_USERPSI).Text = "" Then
          'NB need to handle 2 cases
          '1. the user has not entered a value
          '2. the user has entered a value and then deleted it
          grid.Cell(row, COL_USERPSI).Text = "" 'this gets rid of the m_iDefault value
          ' Falls back to the basConst MC default for this junction. For example, a blank lintel
          ' row (row 5) gets SBEM_JUNCTION_LINTEL_MC_PSI in its COL_VALUE cell.
          psiUsed(row) = psi(row)
          psiUser(row) = m_iDefault 'need also to clear this "memory"
          ' The flag cell can only be edited while the row has a user value. Locking does not
          ' clear the flag, which is still read below.
          grid.Cell(row, COL_CHECKED).Locked = True
        ElseIf grid.Cell(row, COL_USERPSI).Text <> "" Then
          ' Example: typing 0.05 in row 5 puts 0.05 into psiUsed(5), the COL_VALUE cell and the
          ' lintel user field, and unlocks the row's flag cell.
          psiUsed(row) = grid.Cell(row, COL_USERPSI).SingleValue
          psiUser(row) = grid.Cell(row, COL_USERPSI).SingleValue
          grid.Cell(row, COL_CHECKED).Locked = False
        End If

        ' Read for every row, locked or not, so a flag set earlier survives a row going back to
        ' its default.
        Checked(row) = grid.Cell(row, COL_CHECKED).SingleValue
        'make sure that the computation information is put into the grid
        grid.Cell(row, COL_VALUE).Text = psiUsed(row)
      Next
      'but the values used by the actual calculations are stored internally
      m_SBEMJunctionRoofWallMCpsi = grid.Cell(1, COL_VALUE).SingleValue
      m_SBEMJunctionWallGrndMCpsi = grid.Cell(2, COL_VALUE).SingleValue
      m_SBEMJunctionWallWallMCpsi = grid.Cell(3, COL_VALUE).SingleValue
      m_SBEMJunctionWallFlrMCpsi = grid.Cell(4, COL_VALUE).SingleValue
      m_SBEMJunctionLintelMCpsi = grid.Cell(5, COL_VALUE).SingleValue
      m_SBEMJunctionSillMCpsi = grid.Cell(6, COL_VALUE).SingleValue
      m_SBEMJunctionJambMCpsi = grid.Cell(7, COL_VALUE).SingleValue

      ' Blank rows store the sentinel here. The next Initialise then shows 9999999 in that cell,
      ' and the next Update blanks it again.
      m_SBEMJunctionRoofWallMCUserpsi = psiUser(1)
      m_SBEMJunctionWallGrndMCUserpsi = psiUser(2)
      m_SBEMJunctionWallWallMCUserpsi = psiUser(3)
      m_SBEMJunctionWallFlrMCUserpsi = psiUser(4)
      m_SBEMJunctionLintelMCUserpsi = psiUser(5)
      m_SBEMJunctionSillMCUserpsi = psiUser(6)
      m_SBEMJunctionJambMCUserpsi = psiUser(7)

      ' Flags go to the MC fields only; the non-MC flags are set by UpdateThermalBridgesNonMC.
      m_SBEMJunctionRoofWall_MC_Checked = Checked(1)
      m_SBEMJunctionWallGrnd_MC_Checked = Checked(2)
      m_SBEMJunctionWallWall_MC_Checked = Checked(3)
      m_SBEMJunctionWallFlr_MC_Checked = Checked(4)
      m_SBEMJunctionLintel_MC_Checked = Checked(5)
      m_SBEMJunctionSill_MC_Checked = Checked(6)
      m_SBEMJunctionJamb_MC_Checked = Checked(7)
    End If
    grid.ResumeLayout()
  End Sub

  ''' <summary>
  ''' Same steps as UpdateThermalBridgesMC, but with the non-MC basConst defaults and the non-MC
  ''' fields, for the grid built by InitialiseNonMCThermalBridges.
  ''' </summary>
  Sub UpdateThermalBridgesNonMC(ByVal Grid As FlexCell.Grid)
    Grid.SuspendLayout()
    Dim row As Integer
    Dim psi(7) As Single
    Dim psiUsed(7) As Single
    Dim Checked(7) As Single
    Dim psiUser(7) As Single

    If (m_UpdateThermalBridge = True) Then
      psi(1) = basConst.SBEM_JUNCTION_ROOF_WALL_PSI
      psi(2) = basConst.SBEM_JUNCTION_WALL_GRND_PSI
      psi(3) = basConst.SBEM_JUNCTION_WALL_WALL_PSI
      psi(4) = basConst.SBEM_JUNCTION_WALL_FLR_PSI
      psi(5) = basConst.SBEM_JUNCTION_LINTEL_PSI
      psi(6) = basConst.SBEM_JUNCTION_SILL_PSI
      psi(7) = basConst.SBEM_JUNCTION_JAMB_PSI
      psiUser(1) = m_SBEMJunctionRoofWallUserpsi
      psiUser(2) = m_SBEMJunctionWallGrndUserpsi
      psiUser(3) = m_SBEMJunctionWallWallUserpsi
      psiUser(4) = m_SBEMJunctionWallFlrUserpsi
      psiUser(5) = m_SBEMJunctionLintelUserpsi
      psiUser(6) = m_SBEMJunctionSillUserpsi
      psiUser(7) = m_SBEMJunctionJambUserpsi
      For row = 1 To 7

        'but also check that the user has not deleted the value the put in 
        psiUsed(row) = m_iDefault
        ' A blank cell or a cell still showing 9999999 counts as no user value, so the row falls
        ' back to its basConst default and its flag cell is locked.
        If Grid.Cell(row, COL_USERPSI).SingleValue = m_iDefault Or Grid.Cell(row, COL_USERPSI).Text = "" Then
          'NB need to handle 2 cases
          '1. the user has not entered a value
          '2. the user has entered a value and then deleted it
          Grid.Cell(row, COL_USERPSI).Text = "" 'this gets rid of the m_iDefault value
          psiUsed(row) = psi(row)
          psiUser(row) = m_iDefault 'need also to clear this "memory"
          Grid.Cell(row, COL_CHECKED).Locked = True
        ElseIf Grid.Cell(row, COL_USERPSI).Text <> "" Then
          psiUsed(row) = Grid.Cell(row, COL_USERPSI).SingleValue
          psiUser(row) = Grid.Cell(row, COL_USERPSI).SingleValue
          Grid.Cell(row, COL_CHECKED).Locked = False
        End If

        Checked(row) = Grid.Cell(row, COL_CHECKED).SingleValue
        'make sure that the computation information is put into the grid
        Grid.Cell(row, COL_VALUE).Text = psiUsed(row)
      Next
      'but the values used by the actual calculations are stored internally
      m_SBEMJunctionRoofWallpsi = Grid.Cell(1, COL_VALUE).SingleValue
      m_SBEMJunctionWallGrndpsi = Grid.Cell(2, COL_VALUE).SingleValue
      m_SBEMJunctionWallWallpsi = Grid.Cell(3, COL_VALUE).SingleValue
      m_SBEMJunctionWallFlrpsi = Grid.Cell(4, COL_VALUE).SingleValue
      m_SBEMJunctionLintelpsi = Grid.Cell(5, COL_VALUE).SingleValue
      m_SBEMJunctionSillpsi = Grid.Cell(6, COL_VALUE).SingleValue
      m_SBEMJunctionJambpsi = Grid.Cell(7, COL_VALUE).SingleValue


      ' Blank rows are stored as the sentinel, matching what InitialiseNonMCThermalBridges expects
      ' to display.
      m_SBEMJunctionRoofWallUserpsi = psiUser(1)
      m_SBEMJunctionWallGrndUserpsi = psiUser(2)
      m_SBEMJunctionWallWallUserpsi = psiUser(3)
      m_SBEMJunctionWallFlrUserpsi = psiUser(4)
      m_SBEMJunctionLintelUserpsi = psiUser(5)
      m_SBEMJunctionSillUserpsi = psiUser(6)
      m_SBEMJunctionJambUserpsi = psiUser(7)

      ' The non-MC flags as read from the grid, including the rows whose flag cell was locked.
      m_SBEMJunctionRoofWallChecked = Checked(1)
      m_SBEMJunctionWallGrndChecked = Checked(2)
      m_SBEMJunctionWallWallChecked = Checked(3)
      m_SBEMJunctionWallFlrChecked = Checked(4)
      m_SBEMJunctionLintelChecked = Checked(5)
      m_SBEMJunctionSillChecked = Checked(6)
      m_SBEMJunctionJambChecked = Checked(7)

    End If
    Grid.ResumeLayout()
  End Sub

  ''' <summary>
  ''' Builds the non-MC grid from the fields: one header row plus seven junction rows, with the user
  ''' psi, flag and calculation value columns filled from the stored state. It must run before
  ''' UpdateThermalBridgesNonMC, which assumes this layout.
  ''' </summary>
  Sub InitialiseNonMCThermalBridges(ByVal Grid As FlexCell.Grid, ByVal pShowAccredited As Boolean)
    Grid.SuspendLayout()
    
    ' 7 junction rows plus header row 0, and columns 0 to 4 to match the COL_ constants.
    Grid.Rows = 7 + 1
    Grid.Cols = 4 + 1

    Grid.Cell(0, COL_TEXT).FontBold = True
    Grid.Cell(0, COL_TEXT).Text = "Type of Junction"
    Grid.Cell(0, COL_USERPSI).Text = "User Psi(W/mK)"
    Grid.Cell(0, COL_CHECKED).Text = "Accredited Detail?"
    Grid.Cell(0, COL_VALUE).Text = "W/mK"

    ' The enum values are set by number through CType, and the same numbers are used in
    ' InitialiseMCThermalBridges.
    Grid.Column(COL_TEXT).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)
    Grid.Column(COL_TEXT).Width = 170
    Grid.Column(COL_USERPSI).Width = 120
    Grid.Column(COL_CHECKED).CellType = CType(2, FlexCell.Grid.CellTypeEnum)
    Grid.Column(COL_CHECKED).Width = 120
    Grid.Column(COL_CHECKED).Visible = pShowAccredited
    ' Index 3 is COL_EMPTY, the column shown in place of the flag column when accredited details
    ' are hidden.
    Grid.Column(3).Width = 120
    Grid.Column(3).Visible = Not pShowAccredited


    Grid.Cell(1, COL_TEXT).Text = "Roof-wall"
    Grid.Cell(2, COL_TEXT).Text = "Wall-ground floor"
    Grid.Cell(3, COL_TEXT).Text = "Wall-wall (corner)"
    Grid.Cell(4, COL_TEXT).Text = "Wall-floor (not ground floor)"

    Grid.Cell(5, COL_TEXT).Text = "Lintel above window or door"
    Grid.Cell(6, COL_TEXT).Text = "Sill below window"
    Grid.Cell(7, COL_TEXT).Text = "Jamb at window or door"


    ' A user field still at the sentinel appears here as 9999999; the Update method recognises
    ' that text and blanks the cell.
    Grid.Cell(1, COL_USERPSI).Text = m_SBEMJunctionRoofWallUserpsi
    Grid.Cell(2, COL_USERPSI).Text = m_SBEMJunctionWallGrndUserpsi
    Grid.Cell(3, COL_USERPSI).Text = m_SBEMJunctionWallWallUserpsi
    Grid.Cell(4, COL_USERPSI).Text = m_SBEMJunctionWallFlrUserpsi
    Grid.Cell(5, COL_USERPSI).Text = m_SBEMJunctionLintelUserpsi
    Grid.Cell(6, COL_USERPSI).Text = m_SBEMJunctionSillUserpsi
    Grid.Cell(7, COL_USERPSI).Text = m_SBEMJunctionJambUserpsi

    ' The Single flags are converted to cell text implicitly, so 1 is written as "1".
    Grid.Cell(1, COL_CHECKED).Text = m_SBEMJunctionRoofWallChecked
    Grid.Cell(2, COL_CHECKED).Text = m_SBEMJunctionWallGrndChecked
    Grid.Cell(3, COL_CHECKED).Text = m_SBEMJunctionWallWallChecked
    Grid.Cell(4, COL_CHECKED).Text = m_SBEMJunctionWallFlrChecked
    Grid.Cell(5, COL_CHECKED).Text = m_SBEMJunctionLintelChecked
    Grid.Cell(6, COL_CHECKED).Text = m_SBEMJunctionSillChecked
    Grid.Cell(7, COL_CHECKED).Text = m_SBEMJunctionJambChecked

    ' Shows the last calculation values. They are zero on a new instance until an Update or
    ' Deserialize sets them.
    Grid.Cell(1, COL_VALUE).Text = m_SBEMJunctionRoofWallpsi
    Grid.Cell(2, COL_VALUE).Text = m_SBEMJunctionWallGrndpsi
    Grid.Cell(3, COL_VALUE).Text = m_SBEMJunctionWallWallpsi
    Grid.Cell(4, COL_VALUE).Text = m_SBEMJunctionWallFlrpsi
    Grid.Cell(5, COL_VALUE).Text = m_SBEMJunctionLintelpsi
    Grid.Cell(6, COL_VALUE).Text = m_SBEMJunctionSillpsi
    Grid.Cell(7, COL_VALUE).Text = m_SBEMJunctionJambpsi

    ' User and calculation columns share the same mask and an eight-decimal format, so both
    ' columns show a value the same way.
    Grid.Column(COL_USERPSI).Mask = CType(6, FlexCell.Grid.MaskEnum)
    Grid.Column(COL_USERPSI).DecimalLength = 8
    Grid.Column(COL_USERPSI).FormatString = "#####################0.########"

    Grid.Column(COL_VALUE).Mask = CType(6, FlexCell.Grid.MaskEnum)
    Grid.Column(COL_VALUE).DecimalLength = 8
    Grid.Column(COL_VALUE).FormatString = "#####################0.########"
    ' The calculation column is display only; it changes only through the Update method.
    Grid.Column(COL_VALUE).Locked = True
    Grid.ResumeLayout()
  End Sub

  ''' <summary>
  ''' MC twin of InitialiseNonMCThermalBridges: the same layout and formats, filled from the MC
  ''' fields, and it must run before UpdateThermalBridgesMC.
  ''' </summary>
  Sub InitialiseMCThermalBridges(ByVal Grid As FlexCell.Grid, ByVal pShowAccredited As Boolean)
    Grid.SuspendLayout()

    Grid.Rows = 7 + 1
    Grid.Cols = 4 + 1


    Grid.Cell(0, COL_TEXT).FontBold = True
    Grid.Cell(0, COL_TEXT).Text = "Type of Junction"
    Grid.Cell(0, COL_USERPSI).Text = "User Psi(W/mK)"
    Grid.Cell(0, COL_CHECKED).Text = "Accredited Detail?"
    Grid.Cell(0, COL_VALUE).Text = "W/mK"

    Grid.Column(COL_TEXT).Alignment = CType(6, FlexCell.Grid.AlignmentEnum)
    Grid.Column(COL_TEXT).Width = 170
    Grid.Column(COL_USERPSI).Width = 120
    Grid.Column(COL_CHECKED).CellType = CType(2, FlexCell.Grid.CellTypeEnum)
    Grid.Column(COL_CHECKED).Width = 120
    Grid.Column(COL_CHECKED).Visible = pShowAccredited
    ' Uses COL_EMPTY by name, where the non-MC method uses the literal 3; both refer to the same
    ' column.
    Grid.Column(COL_EMPTY).Width = 120
    Grid.Column(COL_EMPTY).Visible = Not pShowAccredited

    Grid.Cell(1, COL_TEXT).Text = "Roof-wall"
    Grid.Cell(2, COL_TEXT).Text = "Wall-ground floor"
    Grid.Cell(3, COL_TEXT).Text = "Wall-wall (corner)"
    Grid.Cell(4, COL_TEXT).Text = "Wall-floor (not ground floor)"

    Grid.Cell(5, COL_TEXT).Text = "Lintel above window or door"
    Grid.Cell(6, COL_TEXT).Text = "Sill below window"
    Grid.Cell(7, COL_TEXT).Text = "Jamb at window or door"


    ' Unset MC user values show as 9999999 until UpdateThermalBridgesMC blanks them.
    Grid.Cell(1, COL_USERPSI).Text = m_SBEMJunctionRoofWallMCUserpsi
    Grid.Cell(2, COL_USERPSI).Text = m_SBEMJunctionWallGrndMCUserpsi
    Grid.Cell(3, COL_USERPSI).Text = m_SBEMJunctionWallWallMCUserpsi
    Grid.Cell(4, COL_USERPSI).Text = m_SBEMJunctionWallFlrMCUserpsi
    Grid.Cell(5, COL_USERPSI).Text = m_SBEMJunctionLintelMCUserpsi
    Grid.Cell(6, COL_USERPSI).Text = m_SBEMJunctionSillMCUserpsi
    Grid.Cell(7, COL_USERPSI).Text = m_SBEMJunctionJambMCUserpsi

    ' MC flags are written as text, converted implicitly from Single.
    Grid.Cell(1, COL_CHECKED).Text = m_SBEMJunctionRoofWall_MC_Checked
    Grid.Cell(2, COL_CHECKED).Text = m_SBEMJunctionWallGrnd_MC_Checked
    Grid.Cell(3, COL_CHECKED).Text = m_SBEMJunctionWallWall_MC_Checked
    Grid.Cell(4, COL_CHECKED).Text = m_SBEMJunctionWallFlr_MC_Checked
    Grid.Cell(5, COL_CHECKED).Text = m_SBEMJunctionLintel_MC_Checked
    Grid.Cell(6, COL_CHECKED).Text = m_SBEMJunctionSill_MC_Checked
    Grid.Cell(7, COL_CHECKED).Text = m_SBEMJunctionJamb_MC_Checked

    ' MC calculation values, shown read-only in the locked COL_VALUE column.
    Grid.Cell(1, COL_VALUE).Text = m_SBEMJunctionRoofWallMCpsi
    Grid.Cell(2, COL_VALUE).Text = m_SBEMJunctionWallGrndMCpsi
    Grid.Cell(3, COL_VALUE).Text = m_SBEMJunctionWallWallMCpsi
    Grid.Cell(4, COL_VALUE).Text = m_SBEMJunctionWallFlrMCpsi
    Grid.Cell(5, COL_VALUE).Text = m_SBEMJunctionLintelMCpsi
    Grid.Cell(6, COL_VALUE).Text = m_SBEMJunctionSillMCpsi
    Grid.Cell(7, COL_VALUE).Text = m_SBEMJunctionJambMCpsi

    Grid.Column(COL_USERPSI).Mask = CType(6, FlexCell.Grid.MaskEnum)
    Grid.Column(COL_USERPSI).DecimalLength = 8
    Grid.Column(COL_USERPSI).FormatString = "#####################0.########"
    ' Unlocks the user psi column explicitly, so these cells can be edited even if the grid had
    ' them locked before.
    Grid.Column(COL_USERPSI).Locked = False

    Grid.Column(COL_VALUE).Mask = CType(6, FlexCell.Grid.MaskEnum)
    Grid.Column(COL_VALUE).DecimalLength = 8
    Grid.Column(COL_VALUE).FormatString = "#####################0.########"
    Grid.Column(COL_VALUE).Locked = True

    Grid.ResumeLayout()
  End Sub

  ''' <summary>
  ''' Sets all fourteen flags, MC and non-MC, to 1 through implicit conversion of the string "1".
  ''' The grids are not updated; they show the change only after the next Initialise, and an Update
  ''' run before that reads the old flags back from the grid and overwrites these.
  ''' </summary>
  Sub CheckAll()

    m_SBEMJunctionRoofWallChecked = "1"
    m_SBEMJunctionWallGrndChecked = "1"
    m_SBEMJunctionWallWallChecked = "1"
    m_SBEMJunctionWallFlrChecked = "1"
    m_SBEMJunctionLintelChecked = "1"
    m_SBEMJunctionSillChecked = "1"
    m_SBEMJunctionJambChecked = "1"

    m_SBEMJunctionRoofWall_MC_Checked = "1"
    m_SBEMJunctionWallGrnd_MC_Checked = "1"
    m_SBEMJunctionWallWall_MC_Checked = "1"
    m_SBEMJunctionWallFlr_MC_Checked = "1"
    m_SBEMJunctionLintel_MC_Checked = "1"
    m_SBEMJunctionSill_MC_Checked = "1"
    m_SBEMJunctionJamb_MC_Checked = "1"

  End Sub

  ''' <summary>
  ''' Reads the values in the order Serialize writes them, and the layout depends on
  ''' g_VersionNumber. Counting reads: 39 or more reads 43 values, 4 to 38 reads 36 (no MC flags), 2
  ''' and 3 read 37 (plus a trailing value), and 1 reads 50 (14 extra values spread through the
  ''' stream). Each read value is converted implicitly to the field type.
  ''' </summary>
  Public Sub Deserialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
    m_SBEMJunctionRoofWallMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallGrndMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallWallMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallFlrMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionLintelMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionSillMCUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionJambMCUserpsi = formatter.Deserialize(stream)
    ' Version 1 streams have nine extra values here. They are read into locals only to advance the
    ' stream and are never copied into fields.
    If g_VersionNumber = 1 Then
      Dim dummy As Single
      dummy = formatter.Deserialize(stream)
      dummy = formatter.Deserialize(stream)
      Dim LintelMCChecked As Single
      Dim JambMCChecked As Single
      Dim SillMCChecked As Single
      Dim LintelChecked As Single
      Dim JambChecked As Single
      Dim SillChecked As Single
      LintelMCChecked = formatter.Deserialize(stream)
      JambMCChecked = formatter.Deserialize(stream)
      SillMCChecked = formatter.Deserialize(stream)
      LintelChecked = formatter.Deserialize(stream)
      JambChecked = formatter.Deserialize(stream)
      SillChecked = formatter.Deserialize(stream)
      dummy = formatter.Deserialize(stream)
    End If

    m_SBEMJunctionRoofWallUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallGrndUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallWallUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallFlrUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionLintelUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionSillUserpsi = formatter.Deserialize(stream)
    m_SBEMJunctionJambUserpsi = formatter.Deserialize(stream)
    ' One more version-1 value after the non-MC user values, read and discarded.
    If g_VersionNumber = 1 Then
      Dim dummy As Single
      dummy = formatter.Deserialize(stream) ' this was m_SBEMJunctionChecked
    End If

    m_SBEMJunctionRoofWallChecked = formatter.Deserialize(stream)
    m_SBEMJunctionWallGrndChecked = formatter.Deserialize(stream)
    m_SBEMJunctionWallWallChecked = formatter.Deserialize(stream)
    m_SBEMJunctionWallFlrChecked = formatter.Deserialize(stream)
    m_SBEMJunctionLintelChecked = formatter.Deserialize(stream)
    m_SBEMJunctionSillChecked = formatter.Deserialize(stream)
    m_SBEMJunctionJambChecked = formatter.Deserialize(stream)
    ' Discards a version-1 value that follows the non-MC flags; the flags just read are reset to 0
    ' later anyway, because 1 is below 39.
    If g_VersionNumber = 1 Then
      Dim dummy As Single
      dummy = formatter.Deserialize(stream)
    End If

    m_SBEMJunctionRoofWallMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallGrndMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallWallMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallFlrMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionLintelMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionSillMCpsi = formatter.Deserialize(stream)
    m_SBEMJunctionJambMCpsi = formatter.Deserialize(stream)
    ' For version 1, any MC junction without a user value gets the current basConst MC default,
    ' and junctions with a user value keep the stored calculation value.
    If g_VersionNumber = 1 Then
      ' if the user did not change the value then default it, else leave at user value
      If m_SBEMJunctionRoofWallMCUserpsi = m_iDefault Then
        m_SBEMJunctionRoofWallMCpsi = basConst.SBEM_JUNCTION_ROOF_WALL_MC_PSI
      End If
      If m_SBEMJunctionWallGrndMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallGrndMCpsi = basConst.SBEM_JUNCTION_WALL_GRND_MC_PSI
      End If
      If m_SBEMJunctionWallWallMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallWallMCpsi = basConst.SBEM_JUNCTION_WALL_WALL_MC_PSI
      End If
      If m_SBEMJunctionWallFlrMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallFlrMCpsi = basConst.SBEM_JUNCTION_WALL_FLR_MC_PSI
      End If
      If m_SBEMJunctionLintelMCUserpsi = m_iDefault Then
        m_SBEMJunctionLintelMCpsi = basConst.SBEM_JUNCTION_LINTEL_MC_PSI
      End If
      If m_SBEMJunctionSillMCUserpsi = m_iDefault Then
        m_SBEMJunctionSillMCpsi = basConst.SBEM_JUNCTION_SILL_MC_PSI
      End If
      If m_SBEMJunctionJambMCUserpsi = m_iDefault Then
        m_SBEMJunctionJambMCpsi = basConst.SBEM_JUNCTION_JAMB_MC_PSI
      End If

      Dim dummy As Single
      dummy = formatter.Deserialize(stream)
    End If
    m_SBEMJunctionRoofWallpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallGrndpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallWallpsi = formatter.Deserialize(stream)
    m_SBEMJunctionWallFlrpsi = formatter.Deserialize(stream)
    m_SBEMJunctionLintelpsi = formatter.Deserialize(stream)
    m_SBEMJunctionSillpsi = formatter.Deserialize(stream)
    m_SBEMJunctionJambpsi = formatter.Deserialize(stream)
    ' The same version-1 defaulting for the non-MC set, followed by one discarded value.
    If g_VersionNumber = 1 Then
      ' if the user did not change the value then default it, else leave at user value
      If m_SBEMJunctionRoofWallUserpsi = m_iDefault Then
        m_SBEMJunctionRoofWallpsi = basConst.SBEM_JUNCTION_ROOF_WALL_PSI
      End If
      If m_SBEMJunctionWallGrndUserpsi = m_iDefault Then
        m_SBEMJunctionWallGrndpsi = basConst.SBEM_JUNCTION_WALL_GRND_PSI
      End If
      If m_SBEMJunctionWallWallUserpsi = m_iDefault Then
        m_SBEMJunctionWallWallpsi = basConst.SBEM_JUNCTION_WALL_WALL_PSI
      End If
      If m_SBEMJunctionWallFlrUserpsi = m_iDefault Then
        m_SBEMJunctionWallFlrpsi = basConst.SBEM_JUNCTION_WALL_FLR_PSI
      End If
      If m_SBEMJunctionLintelUserpsi = m_iDefault Then
        m_SBEMJunctionLintelpsi = basConst.SBEM_JUNCTION_LINTEL_PSI
      End If
      If m_SBEMJunctionSillUserpsi = m_iDefault Then
        m_SBEMJunctionSillpsi = basConst.SBEM_JUNCTION_SILL_PSI
      End If
      If m_SBEMJunctionJambUserpsi = m_iDefault Then
        m_SBEMJunctionJambpsi = basConst.SBEM_JUNCTION_JAMB_PSI
      End If


      Dim dummy As Single
      dummy = formatter.Deserialize(stream)
    End If

    ' Only streams at version 39 or later carry the MC flags; this is the layout Serialize writes.
    If g_VersionNumber >= 39 Then
      m_SBEMJunctionRoofWall_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionWallGrnd_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionWallWall_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionWallFlr_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionLintel_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionSill_MC_Checked = formatter.Deserialize(stream)
      m_SBEMJunctionJamb_MC_Checked = formatter.Deserialize(stream)

    Else
      ' Older streams have no MC flags, so all fourteen flags become 0, including the non-MC ones
      ' just read from the stream. For version 1 the defaulting below repeats the earlier one with
      ' the same result.
      m_SBEMJunctionRoofWall_MC_Checked = 0
      m_SBEMJunctionWallGrnd_MC_Checked = 0
      m_SBEMJunctionWallWall_MC_Checked = 0
      m_SBEMJunctionWallFlr_MC_Checked = 0
      m_SBEMJunctionLintel_MC_Checked = 0
      m_SBEMJunctionSill_MC_Checked = 0
      m_SBEMJunctionJamb_MC_Checked = 0

      m_SBEMJunctionRoofWallChecked = 0
      m_SBEMJunctionWallGrndChecked = 0
      m_SBEMJunctionWallWallChecked = 0
      m_SBEMJunctionWallFlrChecked = 0
      m_SBEMJunctionLintelChecked = 0
      m_SBEMJunctionSillChecked = 0
      m_SBEMJunctionJambChecked = 0

      ' if the user did not change the value then default it, else leave at user value

      If m_SBEMJunctionRoofWallMCUserpsi = m_iDefault Then
        m_SBEMJunctionRoofWallMCpsi = basConst.SBEM_JUNCTION_ROOF_WALL_MC_PSI
      End If
      If m_SBEMJunctionWallGrndMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallGrndMCpsi = basConst.SBEM_JUNCTION_WALL_GRND_MC_PSI
      End If
      If m_SBEMJunctionWallWallMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallWallMCpsi = basConst.SBEM_JUNCTION_WALL_WALL_MC_PSI
      End If
      If m_SBEMJunctionWallFlrMCUserpsi = m_iDefault Then
        m_SBEMJunctionWallFlrMCpsi = basConst.SBEM_JUNCTION_WALL_FLR_MC_PSI
      End If
      If m_SBEMJunctionLintelMCUserpsi = m_iDefault Then
        m_SBEMJunctionLintelMCpsi = basConst.SBEM_JUNCTION_LINTEL_MC_PSI
      End If
      If m_SBEMJunctionSillMCUserpsi = m_iDefault Then
        m_SBEMJunctionSillMCpsi = basConst.SBEM_JUNCTION_SILL_MC_PSI
      End If
      If m_SBEMJunctionJambMCUserpsi = m_iDefault Then
        m_SBEMJunctionJambMCpsi = basConst.SBEM_JUNCTION_JAMB_MC_PSI
      End If
      ' Non-MC calculation values are re-defaulted the same way: only junctions whose user field
      ' is the sentinel are replaced.
      If m_SBEMJunctionRoofWallUserpsi = m_iDefault Then
        m_SBEMJunctionRoofWallpsi = basConst.SBEM_JUNCTION_ROOF_WALL_PSI
      End If
      If m_SBEMJunctionWallGrndUserpsi = m_iDefault Then
        m_SBEMJunctionWallGrndpsi = basConst.SBEM_JUNCTION_WALL_GRND_PSI
      End If
      If m_SBEMJunctionWallWallUserpsi = m_iDefault Then
        m_SBEMJunctionWallWallpsi = basConst.SBEM_JUNCTION_WALL_WALL_PSI
      End If
      If m_SBEMJunctionWallFlrUserpsi = m_iDefault Then
        m_SBEMJunctionWallFlrpsi = basConst.SBEM_JUNCTION_WALL_FLR_PSI
      End If
      If m_SBEMJunctionLintelUserpsi = m_iDefault Then
        m_SBEMJunctionLintelpsi = basConst.SBEM_JUNCTION_LINTEL_PSI
      End If
      If m_SBEMJunctionSillUserpsi = m_iDefault Then
        m_SBEMJunctionSillpsi = basConst.SBEM_JUNCTION_SILL_PSI
      End If
      If m_SBEMJunctionJambUserpsi = m_iDefault Then
        m_SBEMJunctionJambpsi = basConst.SBEM_JUNCTION_JAMB_PSI
      End If

    End If

    ' The gate is read last for every version, so every value before it must have been consumed in
    ' the right order.
    m_UpdateThermalBridge = formatter.Deserialize(stream)
    ' Streams below version 4 carry one more value after the gate; it is read into a local and
    ' dropped.
    If g_VersionNumber < 4 Then
      Dim TotalFloorArea As Single
      TotalFloorArea = formatter.Deserialize(stream)
    End If
  End Sub

  ''' <summary>
  ''' Always writes the latest layout: 43 values, as six groups of seven (MC user psi, user psi,
  ''' flags, MC psi, psi, MC flags) and then the gate. Deserialize reads it back correctly only when
  ''' g_VersionNumber is 39 or more.
  ''' </summary>
  Public Sub Serialize(ByVal formatter As BinaryFormatter, ByVal stream As Stream)
    formatter.Serialize(stream, m_SBEMJunctionRoofWallMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallGrndMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallWallMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallFlrMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionLintelMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionSillMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionJambMCUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionRoofWallUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallGrndUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallWallUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallFlrUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionLintelUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionSillUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionJambUserpsi)
    formatter.Serialize(stream, m_SBEMJunctionRoofWallChecked)
    formatter.Serialize(stream, m_SBEMJunctionWallGrndChecked)
    formatter.Serialize(stream, m_SBEMJunctionWallWallChecked)
    formatter.Serialize(stream, m_SBEMJunctionWallFlrChecked)
    formatter.Serialize(stream, m_SBEMJunctionLintelChecked)
    formatter.Serialize(stream, m_SBEMJunctionSillChecked)
    formatter.Serialize(stream, m_SBEMJunctionJambChecked)
    formatter.Serialize(stream, m_SBEMJunctionRoofWallMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallGrndMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallWallMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallFlrMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionLintelMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionSillMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionJambMCpsi)
    formatter.Serialize(stream, m_SBEMJunctionRoofWallpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallGrndpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallWallpsi)
    formatter.Serialize(stream, m_SBEMJunctionWallFlrpsi)
    formatter.Serialize(stream, m_SBEMJunctionLintelpsi)
    formatter.Serialize(stream, m_SBEMJunctionSillpsi)
    formatter.Serialize(stream, m_SBEMJunctionJambpsi)
    formatter.Serialize(stream, m_SBEMJunctionRoofWall_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionWallGrnd_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionWallWall_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionWallFlr_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionLintel_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionSill_MC_Checked)
    formatter.Serialize(stream, m_SBEMJunctionJamb_MC_Checked)
    ' Written last, matching the final shared read in Deserialize.
    formatter.Serialize(stream, m_UpdateThermalBridge)
  End Sub

  ''' <summary>
  ''' Turning this off makes both Update methods do nothing apart from suspending and resuming
  ''' layout.
  ''' </summary>
  Public Property UpdateThermalBridge() As Boolean
    Get
      Return m_UpdateThermalBridge
    End Get
    Set(ByVal value As Boolean)
      m_UpdateThermalBridge = value
    End Set
  End Property

  ''' <summary>
  ''' Calculation values are read-only from outside; they change only through
  ''' UpdateThermalBridgesNonMC or Deserialize.
  ''' </summary>
  Public ReadOnly Property SBEMJunctionRoofWallpsi() As Single
    Get
      Return m_SBEMJunctionRoofWallpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallGrndpsi() As Single
    Get
      Return m_SBEMJunctionWallGrndpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallWallpsi() As Single
    Get
      Return m_SBEMJunctionWallWallpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallFlrpsi() As Single
    Get
      Return m_SBEMJunctionWallFlrpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionLintelpsi() As Single
    Get
      Return m_SBEMJunctionLintelpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionSillpsi() As Single
    Get
      Return m_SBEMJunctionSillpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionJambpsi() As Single
    Get
      Return m_SBEMJunctionJambpsi
    End Get
  End Property

  ''' <summary>
  ''' MC calculation values change only through UpdateThermalBridgesMC or Deserialize.
  ''' </summary>
  Public ReadOnly Property SBEMJunctionRoofWallMCpsi() As Single
    Get
      Return m_SBEMJunctionRoofWallMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallGrndMCpsi() As Single
    Get
      Return m_SBEMJunctionWallGrndMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallWallMCpsi() As Single
    Get
      Return m_SBEMJunctionWallWallMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionWallFlrMCpsi() As Single
    Get
      Return m_SBEMJunctionWallFlrMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionLintelMCpsi() As Single
    Get
      Return m_SBEMJunctionLintelMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionSillMCpsi() As Single
    Get
      Return m_SBEMJunctionSillMCpsi
    End Get
  End Property
  Public ReadOnly Property SBEMJunctionJambMCpsi() As Single
    Get
      Return m_SBEMJunctionJambMCpsi
    End Get
  End Property
  ''' <summary>
  ''' Copies this object's state into pOther, which must already exist, by serialising into a memory
  ''' stream and deserialising from it. The values are read back in the layout chosen by
  ''' g_VersionNumber.
  ''' </summary>
  Public Sub CopyTo(ByRef pOther As clsThermalBridge)
    Using stream As New MemoryStream()
      Dim formatter As BinaryFormatter

      ' The Clone streaming state is passed to the formatter, which is created without a surrogate
      ' selector.
      Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
      'Here we create the Formatter
      formatter = New BinaryFormatter(Nothing, context)
      Serialize(formatter, stream)
      ' Rewinds to the start so that pOther reads the 43 values just written, in order.
      stream.Seek(0, System.IO.SeekOrigin.Begin)
      ' pOther is filled in place; its fields are overwritten one by one as each value is read.
      pOther.Deserialize(formatter, stream)
    End Using
  End Sub


  ''' <summary>
  ''' The MC flags can be read and set freely. A value set here is shown in the grid at the next
  ''' InitialiseMCThermalBridges and replaced at the next UpdateThermalBridgesMC.
  ''' </summary>
  Public Property SBEMJunctionRoofWall_MC_Checked() As Single
    Get
      Return m_SBEMJunctionRoofWall_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionRoofWall_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionWallGrnd_MC_Checked() As Single
    Get
      Return m_SBEMJunctionWallGrnd_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallGrnd_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionWallWall_MC_Checked() As Single
    Get
      Return m_SBEMJunctionWallWall_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallWall_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionWallFlr_MC_Checked() As Single
    Get
      Return m_SBEMJunctionWallFlr_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallFlr_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionLintel_MC_Checked() As Single
    Get
      Return m_SBEMJunctionLintel_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionLintel_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionSill_MC_Checked() As Single
    Get
      Return m_SBEMJunctionSill_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionSill_MC_Checked = value
    End Set
  End Property
  Public Property SBEMJunctionJamb_MC_Checked() As Single
    Get
      Return m_SBEMJunctionJamb_MC_Checked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionJamb_MC_Checked = value
    End Set
  End Property

  ''' <summary>
  ''' Non-MC flags, with the same behaviour: shown by InitialiseNonMCThermalBridges and overwritten
  ''' by UpdateThermalBridgesNonMC.
  ''' </summary>
  Public Property SBEMJunctionRoofWallChecked() As Single
    Get
      Return m_SBEMJunctionRoofWallChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionRoofWallChecked = value
    End Set
  End Property
  Public Property SBEMJunctionWallGrndChecked() As Single
    Get
      Return m_SBEMJunctionWallGrndChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallGrndChecked = value
    End Set
  End Property
  Public Property SBEMJunctionWallWallChecked() As Single
    Get
      Return m_SBEMJunctionWallWallChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallWallChecked = value
    End Set
  End Property
  Public Property SBEMJunctionWallFlrChecked() As Single
    Get
      Return m_SBEMJunctionWallFlrChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallFlrChecked = value
    End Set
  End Property
  Public Property SBEMJunctionLintelChecked() As Single
    Get
      Return m_SBEMJunctionLintelChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionLintelChecked = value
    End Set
  End Property
  Public Property SBEMJunctionSillChecked() As Single
    Get
      Return m_SBEMJunctionSillChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionSillChecked = value
    End Set
  End Property
  Public Property SBEMJunctionJambChecked() As Single
    Get
      Return m_SBEMJunctionJambChecked
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionJambChecked = value
    End Set
  End Property

  ''' <summary>
  ''' Setting 9999999 (m_iDefault) means "no user value", and the row then falls back to its
  ''' basConst MC default. Setting a user value here does not change the calculation value until the
  ''' next grid round trip.
  ''' </summary>
  Public Property SBEMJunctionRoofWallMCUserpsi() As Single
    Get
      Return m_SBEMJunctionRoofWallMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionRoofWallMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallGrndMCUserpsi() As Single
    Get
      Return m_SBEMJunctionWallGrndMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallGrndMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallWallMCUserpsi() As Single
    Get
      Return m_SBEMJunctionWallWallMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallWallMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallFlrMCUserpsi() As Single
    Get
      Return m_SBEMJunctionWallFlrMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallFlrMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionLintelMCUserpsi() As Single
    Get
      Return m_SBEMJunctionLintelMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionLintelMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionSillMCUserpsi() As Single
    Get
      Return m_SBEMJunctionSillMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionSillMCUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionJambMCUserpsi() As Single
    Get
      Return m_SBEMJunctionJambMCUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionJambMCUserpsi = value
    End Set
  End Property

  ''' <summary>
  ''' Non-MC user values, where 9999999 also means "no user value". The calculation value follows
  ''' only after InitialiseNonMCThermalBridges and UpdateThermalBridgesNonMC, or on Deserialize of a
  ''' stream older than version 39.
  ''' </summary>
  Public Property SBEMJunctionRoofWallUserpsi() As Single
    Get
      Return m_SBEMJunctionRoofWallUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionRoofWallUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallGrndUserpsi() As Single
    Get
      Return m_SBEMJunctionWallGrndUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallGrndUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallWallUserpsi() As Single
    Get
      Return m_SBEMJunctionWallWallUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallWallUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionWallFlrUserpsi() As Single
    Get
      Return m_SBEMJunctionWallFlrUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionWallFlrUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionLintelUserpsi() As Single
    Get
      Return m_SBEMJunctionLintelUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionLintelUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionSillUserpsi() As Single
    Get
      Return m_SBEMJunctionSillUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionSillUserpsi = value
    End Set
  End Property
  Public Property SBEMJunctionJambUserpsi() As Single
    Get
      Return m_SBEMJunctionJambUserpsi
    End Get
    Set(ByVal value As Single)
      m_SBEMJunctionJambUserpsi = value
    End Set
  End Property

End Class
