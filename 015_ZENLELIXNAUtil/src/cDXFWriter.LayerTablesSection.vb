Option Strict Off
Option Explicit On

Partial Public Class cDXFWriter
	Inherits Gr2D.cGraphicFileWriter
	

	''' <summary>
	''' Writes the TABLES section as DXF group-code/value line pairs to the open file number f2n.
	''' Tables and Colors are read from index 1 upward, and Colors must have at least UBound(Tables)
	''' entries. All linetype dash lengths scale with GetSymbolSize().
	''' </summary>
	Private Sub MakeZ3TABLES(ByRef f2n As Integer, ByRef Tables() As String, ByRef Colors() As String)
		Dim CatMedSize As Double
		Dim CatClein As Double
		Dim CatFein As Double
		Dim CatHoehe As Double = GetSymbolSize()
		' With a symbol size of 1.0, the medium length is 2.0, the small length is 0.5 and the
		' fine length is 1.0.
		CatMedSize = 2 * CatHoehe
		CatClein = 0.5 * CatHoehe
		CatFein = CatHoehe

        ' Every two PrintLine calls form one pair: a group code, then its value. Dropping or
        ' moving a single line shifts every later pair out of step. This method writes no ENDSEC,
        ' so the section is still open when it returns.
        PrintLine(f2n, "  0")
        PrintLine(f2n, "SECTION")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "TABLES") '  Start of the Tables-section 

        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "VPORT") 
        'VPORT-Table contains different viewports. In AutoCAD, these views can be selected by means of the VPORT-Dialogue box.
        'We only use one viewport - no dialog box available! 
        PrintLine(f2n, "  5")
        ' Table and record handles are hexadecimal strings. Each one must be unique across the
        ' file, because other records point to them by value.
        PrintLine(f2n, "8") 
        'handl auf Table (BDH Daten)
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     3")
 
        '  Table-Record: 
        PrintLine(f2n, "  0")		
        PrintLine(f2n, "VPORT")
        PrintLine(f2n, "  5")
        ' Below 4C, where the linetype and then the layer handles start, so no layer takes it.
        PrintLine(f2n, "29") 
        'handl auf Table-Record (BDH Daten) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbViewportTableRecord")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "*ACTIVE") 
        'Name of the viewport record. The name of the current viewport is always *Active.
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0") 
        'Standardvalue 
        PrintLine(f2n, " 10")
        PrintLine(f2n, "0.0")
        'X-coordinate of the lower left corner (0.0<x<1.0)
        PrintLine(f2n, " 20")
        PrintLine(f2n, "0.0") 
        'Y- Coordinate of the lower left corner (0.0<y<1.0) 
        PrintLine(f2n, " 11")
        PrintLine(f2n, "1.0")
        'X-Coordinate of the upper right corner (0.0<x<1.0) 
        PrintLine(f2n, " 21")
        PrintLine(f2n, "1.0")
        'Y-Coordinate of the upper right corner (0.0<y<1.0) 
        PrintLine(f2n, " 12")
        ' The view centre is half the visible window. The width is 9.0 * 1.694139 = 15.247251, and
        ' half of that is 7.623626. Half the 9.0 height is 4.5. The origin therefore sits at the
        ' lower left of the view.
        PrintLine(f2n, "7.623626") 
        'X-coordinate of the center of the viewport in the DCS. 
        PrintLine(f2n, " 22")
        PrintLine(f2n, "4.5")
        'Y-coordinate of the center of the viewport in the DCS. 
        PrintLine(f2n, " 13")
        PrintLine(f2n, "0.0")
        'X Coordinate of the snap basis 
        PrintLine(f2n, " 23")
        PrintLine(f2n, "0.0") 
        'Y coordinate of the snap basis 
        PrintLine(f2n, " 14")
        PrintLine(f2n, "0.5")
        'X coordinate of the snap spacing 
        PrintLine(f2n, " 24")
        PrintLine(f2n, "0.5")
        'Y coordinate of the snap spacing 
        PrintLine(f2n, " 15")
        PrintLine(f2n, "0.5") 
        'X-coordinate of the main grid spacing 
        PrintLine(f2n, " 25")
        PrintLine(f2n, "0.5")
        'Y-coordinate of the main grid spacing 
        PrintLine(f2n, " 16")
        PrintLine(f2n, "0.0")
        'X coordinate of the direction of the view 
        PrintLine(f2n, " 26")
        PrintLine(f2n, "0.0") 
        'Y coordinate of the view direction 
        PrintLine(f2n, " 36")
        PrintLine(f2n, "1.0") 
        'Z coordinate of the view direction 
        PrintLine(f2n, " 17")
        PrintLine(f2n, "0.0")
        'X - coordinate of target point.
        PrintLine(f2n, " 27")
        PrintLine(f2n, "0.0") 
        'Y - coordinate of target point.
        PrintLine(f2n, " 37")
        PrintLine(f2n, "0.0") 
        'Z - coordinate of target point.
        PrintLine(f2n, " 40")
        PrintLine(f2n, "9.0")
        'Height of the visible window (model space) 
        PrintLine(f2n, " 41")
        ' If the height (40) or this ratio changes, the centre values written under 12 and 22 must
        ' be recomputed to keep the origin in the corner.
        PrintLine(f2n, "1.694139")
        'Width of the visible window (model space), i.e. the aspect ratio (width/height) of the viewport
        PrintLine(f2n, " 42")
        PrintLine(f2n, "50.0") 
        'Camera lens focal length, perspective code 
        PrintLine(f2n, " 43")
        PrintLine(f2n, "0.0")
        'Distance from the reference point to the front boundary shaft 
        PrintLine(f2n, " 44")
        PrintLine(f2n, "0.0") 
        'Distance from the reference point to the rear boundary shaft 
        PrintLine(f2n, " 50")
        PrintLine(f2n, "0.0")
        'rotation angle of the display relative to the current UCS 
        PrintLine(f2n, " 51")
        PrintLine(f2n, "0.0")
        'Angle of the display relative to the current UCS 
        PrintLine(f2n, " 71")
        PrintLine(f2n, "     0")
        'Viewport control flags 
        PrintLine(f2n, " 72")
        PrintLine(f2n, "   100")
        'number of  locking grid points 
 

        'UCS-ICON-Visibility flag (BDH Data) 
        PrintLine(f2n, " 73") 
        PrintLine(f2n, "     1")
        'UCS-ICON-location flag (BDH data) 
        PrintLine(f2n, " 74") 
        PrintLine(f2n, "     1")
        'enables the "Fast snap zoom" grid command 
        PrintLine(f2n, " 75")
        PrintLine(f2n, "     0") 
        'status of the viewport -BDH- 
        PrintLine(f2n, " 76")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 77")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 78")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "  0") 
        'End of the Viewport Table 
        PrintLine(f2n, "ENDTAB") 
        '---------------------------------------------------------------------------------------------------- 

        '											LTYPE Table of Line Type 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE") 
        'Linetype-Table 
        PrintLine(f2n, "  2")
        PrintLine(f2n, "LTYPE") 
        'defines the linetype 
        PrintLine(f2n, "  5") 
        PrintLine(f2n, "5")
        'Handl Table (BDH data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     1")

        PrintLine(f2n, "  0") 
        'Beginning of the LTYPE table record.  
        PrintLine(f2n, "LTYPE")
        PrintLine(f2n, "  5") 
        'Handle of the record 
        PrintLine(f2n, "13") 
        'relevant and a unique fied (BRDH data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "  2")
        ' The name comes from a member, not a literal. It must differ from the other linetype
        ' names written in this table, because layers find linetypes by name.
        PrintLine(f2n, LineType_Block) 
        'Filed name of the record 
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0") 
        'Flags value 
        PrintLine(f2n, "  3")
        PrintLine(f2n, "") 
        'Descriptive test (Empty string for standard value). 
        PrintLine(f2n, " 72") 
        'ALignment field value (65) 
        PrintLine(f2n, "    65")
        ' A count of 0 means no 49 elements follow and the line is drawn continuous. The total
        ' length under 40 therefore stays 0.0.
        PrintLine(f2n, " 73") 
        'number of lines 
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 40")
        'Value specifies the dash and space elements.
        PrintLine(f2n, "0.0")
        PrintLine(f2n, "  0")
        PrintLine(f2n, "LTYPE") 
        'Beginning of the LTYPE data record.
        PrintLine(f2n, "  5")
        PrintLine(f2n, "14")
        'Handle of the data record 
        'In this filed the name must be an unambiguous name. 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "  2")
        PrintLine(f2n, LineType_Layer) 
        'Name of the line types.
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0")
        'Flag value for the line types (Standardvalue 0). 
        PrintLine(f2n, "  3")
        PrintLine(f2n, "") 
        'Descriptive text (empty strings are accepted). 
        PrintLine(f2n, " 72")
        'Aungment filed value of LTYPE. With the value 65. 
        PrintLine(f2n, "    65")
        PrintLine(f2n, " 73")
        PrintLine(f2n, "     0") 
        'number of values in the table definition 
        PrintLine(f2n, " 40")
        PrintLine(f2n, "0.0") 
        'value specifies the dash and space elements. 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "LTYPE") 
        'Beginning of the LTYPE data record.
        PrintLine(f2n, "  5")
        PrintLine(f2n, "15") 
        'Handle of the data record
        'In this filed the name must be an unambiguous name. 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "  2")
        PrintLine(f2n, LineType_Cont) 
        'Name of the line types.
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0")
        'Flag value for the line types (Standardvalue 0). 
        PrintLine(f2n, "  3")
        PrintLine(f2n, "Solid line")
        'Descriptive text (empty strings are accepted). 
        PrintLine(f2n, " 72")
        'Aungment filed value of LTYPE. With the value 65. 
        PrintLine(f2n, "    65")
        PrintLine(f2n, " 73")
        PrintLine(f2n, "     0") 
        'number of values in the table definition 
        PrintLine(f2n, " 40")
        PrintLine(f2n, "0.0")
        'value specifies the dash and space elements. 
        PrintLine(f2n, "0")
        PrintLine(f2n, "LTYPE") 
        'Beginning of the LTYPE data record.
        PrintLine(f2n, "5")
        ' Hex turns 76 into "4C". Center, Dashed and Hidden take 4C, 4D and 4E, and the layer
        ' handles carry on from 4F.
        PrintLine(f2n, Hex(76))
        'Handle of the data record 
        'In this filed the name must be an unambiguous name. 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "2")
        PrintLine(f2n, "Center") 
        'Name of the line types.
        PrintLine(f2n, "70")
        PrintLine(f2n, "0") 
        'Flag value for the line types (Standardvalue 0). 
        PrintLine(f2n, "3")
        PrintLine(f2n, "Center ____ _ ____ _ ____ _ ____ _ ____ _ ____") 
        'Descriptive text (empty strings are accepted). 
        PrintLine(f2n, "72")
        'Aungment filed value of LTYPE. With the value 65. 
        PrintLine(f2n, "65")
        ' This count must equal the number of 49 entries that follow, here 4. Adding or removing a
        ' dash means changing both this count and the total under 40.
        PrintLine(f2n, "73")
        PrintLine(f2n, "4")
        'number of values in the table definition 
        PrintLine(f2n, "40")
        ' The total pattern length is the sum of the absolute element lengths. With a symbol size
        ' of 1.0, that is 2*2 + 1 + 0.5 + 1 = 6.5, which matches 4 + 1 + 0.5 + 1 from the 49
        ' entries below.
        PrintLine(f2n, (2 * CatMedSize + CatFein + CatClein + CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture)) 
        'value specifies the dash and space elements. 
        PrintLine(f2n, "49")
        PrintLine(f2n, (2 * CatMedSize).ToString(System.Globalization.CultureInfo.InvariantCulture))
        'value specifies the dash and space elements. 
        PrintLine(f2n, "74")
        ' A 74 value of 0 marks a plain dash with no embedded shape or text, so no further codes
        ' belong to this element.
        PrintLine(f2n, "0")
        ' A negative length is a gap and a positive one is a drawn dash. The Center pattern is
        ' long dash, gap, short dash, gap.
        PrintLine(f2n, "49") 
        'value specifies the dash and space elements 
        PrintLine(f2n, (-CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture))
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "49")
        'value specifies the dash and space elements 
        PrintLine(f2n, CatClein.ToString(System.Globalization.CultureInfo.InvariantCulture))
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "49")
        'value specifies the dash and space elements. 
        PrintLine(f2n, (-CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture))
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "0")
        PrintLine(f2n, "LTYPE") 
        'Beginning of the LTYPE data record. 
        PrintLine(f2n, "5")
        PrintLine(f2n, Hex(77)) 
        'Handle of the data record 
        'In this filed the name must be an unambiguous name.
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "2")
        PrintLine(f2n, "Dashed") 
        'Name of the line types.
        PrintLine(f2n, "70")
        PrintLine(f2n, "0") 
        'Flag value for the line types (Standardvalue 0). 
        PrintLine(f2n, "3")
        PrintLine(f2n, "Dashed __ __ __ __ __ __ __ __ __ __ __ __ __ _") 
        'Descriptive text (empty strings are accepted). 
        PrintLine(f2n, "72")
        'Aungment filed value of LTYPE. With the value 65. 
        PrintLine(f2n, "65")
        PrintLine(f2n, "73") 
        'number of values in the table definition 
        PrintLine(f2n, "2")
        PrintLine(f2n, "40")
        ' With a symbol size of 1.0 the total is 2 + 1 = 3.0, which matches the dash 2.0 and gap
        ' -1.0 below.
        PrintLine(f2n, (CatMedSize + CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture)) 
        'value specifies the dash and space elements. 
        PrintLine(f2n, "49")
        PrintLine(f2n, CatMedSize.ToString(System.Globalization.CultureInfo.InvariantCulture))
        'value specifies the dash and space elements. 
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "49")
        'value specifies the dash and space elements 
        PrintLine(f2n, (-CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture))
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "0")
        PrintLine(f2n, "LTYPE")
        'Beginning of the LTYPE data record.  
        PrintLine(f2n, "5")
        PrintLine(f2n, Hex(78) ) 
        'Handle of the data record 
        'In this filed the name must be an unambiguous name. 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLinetypeTableRecord")
        PrintLine(f2n, "2") 
        PrintLine(f2n, "Hidden") 
        'Name of the line types.
        PrintLine(f2n, "70")
        PrintLine(f2n, "0")
        'Flag value for the line types (Standardvalue 0). 
        PrintLine(f2n, "3")
        PrintLine(f2n, "Hidden __ __ __ __ __ __ __ __ __ __ __ __ __ _") 
        'Descriptive text (empty strings are accepted). 
        PrintLine(f2n, "72")
        'Aungment filed value of LTYPE. With the value 65. 
        PrintLine(f2n, "65")
        PrintLine(f2n, "73")
        PrintLine(f2n, "2") 
        'number of values in the table definition 
        PrintLine(f2n, "40")
        ' With a symbol size of 1.0 the total is 4 + 2 = 6.0, which matches the dash 4.0 and gap
        ' -2.0 below. This is the same dash/gap ratio as Dashed at twice the length.
        PrintLine(f2n, (2 * CatMedSize + 2 * CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture)) 
        'value specifies the dash and space elements. 
        PrintLine(f2n, "49")
        PrintLine(f2n, (2 * CatMedSize).ToString(System.Globalization.CultureInfo.InvariantCulture))
        'value specifies the dash and space elements. 
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "49")
        'value specifies the dash and space elements 
        PrintLine(f2n, (-2 * CatFein).ToString(System.Globalization.CultureInfo.InvariantCulture))
        PrintLine(f2n, "74")
        PrintLine(f2n, "0")
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDTAB") 
        '----------------------------------------------------------------------------------------------- 

        '											LAYER Table of Layer 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE") 
        'Layer table 
        PrintLine(f2n, "  2")
        PrintLine(f2n, "LAYER") 
        PrintLine(f2n, "  5") 
        ' The layer table owns handle 2, the fixed layer record uses F, and the given layers use
        ' 4F onward. None of these may collide with the handles used by the other tables.
        PrintLine(f2n, "2") 
        'handl on table (BDH data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "    10")
        'necessary when the layer filters are used 
        PrintLine(f2n, "  0")
        'Begin des table record of the layer table 
        PrintLine(f2n, "LAYER")
        PrintLine(f2n, "  5")
        'Handle of the table record. 
        PrintLine(f2n, "F") 
        'relevant and a unique fied (BRDH data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbLayerTableRecord")
        PrintLine(f2n, "  2")
        'Name of table record. In this file the name must be an unambiguous name. 
        PrintLine(f2n, "0")
        ' Layer "0" is always written first, before the given names.
        PrintLine(f2n, " 70")
        'Layer state flags. Standardvalue in (BDH data).
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 62")
        'Color number of the layer 
        PrintLine(f2n, "     7")

        'Layer Zero ist immer im Kanal 0 (=Black/White= Figure Color) 
        'Layer Zero should not be used as a drawing layer 
        PrintLine(f2n, "  6") 
        'Linetype name 
        PrintLine(f2n, LineType_Cont)
 

        ' Index 0 of Tables and Colors is never read. An array with only index 0 writes no extra
        ' layer, and an array with no elements gives an upper bound of -1, so the loop does not
        ' run. Only layer "0" is written in both cases. If Colors is shorter than Tables, the loop
        ' throws IndexOutOfRangeException partway through and leaves the file truncated.
        For i As Integer = 1 To UBound(Tables) 
            'Table of the Layer, additional layers included here, handles start at 79 
            'Following table shows each layer with the created color is output 
            PrintLine(f2n, "  0")
            PrintLine(f2n, "LAYER")
            PrintLine(f2n, "  5")
            ' For i = 1 the handle is 79, written "4F". For i = 2 it is 80, written "50". Each
            ' layer gets one more than the last.
            PrintLine(f2n, Hex(79+i-1)) 
            'Handle table record. 
            PrintLine(f2n, "100")
            PrintLine(f2n, "AcDbSymbolTableRecord")
            PrintLine(f2n, "100")
            PrintLine(f2n, "AcDbLayerTableRecord")
            ' Names must differ from each other and from "0". A duplicate would give two layer
            ' records with the same name.
            PrintLine(f2n, "  2")
            'Name of table record. in this file the name must be an unambiguous name.
            PrintLine(f2n, Tables(i)) 
            PrintLine(f2n, " 70")
            PrintLine(f2n, "     0") 
            'layer state flags 
            PrintLine(f2n, " 62")
            ' The value is written as given. It must be the text of an integer colour number,
            ' because group 62 is read as a number.
            PrintLine(f2n, Colors(i))
            'color number of the layer 
            PrintLine(f2n, "  6")
            ' Every given layer uses the same continuous linetype as layer "0". Colour is the only
            ' thing that differs from layer to layer.
            PrintLine(f2n, LineType_Cont) 
            'Linetype name 
        Next 

        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDTAB") 
        'End of Table Layer 

        '											STYLE Table definition of the textual character type in the drawing 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE") 
        'Kind of text 
        PrintLine(f2n, "  2")
        PrintLine(f2n, "STYLE") 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "3") 
        'Handle table (BDH data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     1")
        PrintLine(f2n, "  0") 
        'Beginning of the style table record. 
        PrintLine(f2n, "STYLE")
        ' Handle 10 is also written under group 340 in the DIMSTYLE record. If this handle
        ' changes, that reference must change with it.
        PrintLine(f2n, "  5") 
        'Handle of the table record.  
        PrintLine(f2n, "10") 
        'The name must be unambigous
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbTextStyleTableRecord")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "STANDARD") 
        'name of the table record. The name must be unambigous
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0") 
        ' Type of the table record. Is set as standard value to "0". 
        PrintLine(f2n, " 40")
        ' A height of 0.0 means the style has no fixed text height, so each text entity supplies
        ' its own.
        PrintLine(f2n, "0.0")
        PrintLine(f2n, " 41")
        'Text is made wider (Standard value "1.0"). 
        PrintLine(f2n, "1.0")
        PrintLine(f2n, " 50")
        'angle of an italics text. Standard value here "0.0". 
        PrintLine(f2n, "0.0")
        PrintLine(f2n, " 71")
        'Kinds of text - normal horizontal and vertical. 
        PrintLine(f2n, "     0")

        '  BDH-Data
        PrintLine(f2n, " 42") 
        'last height used 
        PrintLine(f2n, "0.2")
        PrintLine(f2n, "  3") 
        'the name for Windows text - type 
        PrintLine(f2n, "txt")
        PrintLine(f2n, "  4") 
        'Title for the Big shape listed entries (BDH-data) 
        PrintLine(f2n, "")
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDTAB")
        'End of the textstyle table 

        '												VIEW Table 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "VIEW") 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "6") 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        ' A count of 0 with no records following leaves the VIEW table empty. An empty table still
        ' has to be present in the section.
        PrintLine(f2n, "     0") 
        'There are no VIEW table records. 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDTAB") 
        'End of the VIEW table

        '												UCS Table 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "UCS") 
        'Definition the ucs coordinate system table 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "7") 
        'Handle to the UCS coordinate system table (BDH Data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        ' As with VIEW, this table has no records, so it closes right after its header.
        PrintLine(f2n, "     0") 
        'defines the maximum number of values 
        'There are no UCS table records. 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "ENDTAB") 
        'End of the UCS table

        '  APPID-Table for Datalinked objects without extended data were controlled 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "APPID") 
        'definition  of the APPID table 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "9") 
        'Handle to the APPID table (BDH Data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     1")
        'required in com mode (BDH Data) 

        'APPID - Table Entry (BDH Data)  
        PrintLine(f2n, "  0")
        'Begin of APPID-Table record 
        PrintLine(f2n, "APPID")
        PrintLine(f2n, "  5") 
        'Handle to APPID table record 
        PrintLine(f2n, "11") 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbRegAppTableRecord")
        PrintLine(f2n, "  2")
        ' Any extended data in the file may only name an application that is registered here.
        PrintLine(f2n, "ACAD")
        'Value of the Keywords. These values specify which application the extended data was entered. 
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     0")
        'Flags for the application record. Standard value "0". 
        PrintLine(f2n, "  0")
        'ACAD is the normal registration which is described as a link for AutoCAD data. 
        PrintLine(f2n, "ENDTAB")
        'End of the APPID table 

        '													DIMSTYLE Table 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "TABLE")
        PrintLine(f2n, "  2")
        PrintLine(f2n, "DIMSTYLE") 
        'defines the dimension format to the dimension element DIMSTYLE. 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "A") 
        'Handle to the DIMSTYLE table (BDH Data) 
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTable")
        PrintLine(f2n, " 70")
        PrintLine(f2n, "     1")
        'Begin of the table record for dimension STANDARD 
        PrintLine(f2n, "  0")
        PrintLine(f2n, "DIMSTYLE")
        ' DIMSTYLE records carry their handle under group 105 rather than group 5, which the other
        ' records in this section use.
        PrintLine(f2n, "105") 
        PrintLine(f2n, "1D")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbSymbolTableRecord")
        PrintLine(f2n, "100")
        PrintLine(f2n, "AcDbDimStyleTableRecord") 

        '							DIMSTYLE Variables 
        'Name of the dimension record. In this file the name must be an unambiguous name.
        PrintLine(f2n, "  2")
        PrintLine(f2n, "STANDARD")
        PrintLine(f2n, " 70")
        'Values containing the 'official flag standard bits' 
        PrintLine(f2n, "     0")
        'Real numbers (floating point value) are stored with the used point. 
        PrintLine(f2n, "  3")
        PrintLine(f2n, "")
        '"Cinematic" - user-specified variable. (Empty value is permitted) 
        PrintLine(f2n, "  4")
        PrintLine(f2n, "")
        '"Cinematic" - user-specified variable. (Empty value is permitted) 
        PrintLine(f2n, "  5")
        PrintLine(f2n, "") 
        '"Cinematic" - user-specified variable. (Empty value is permitted) 
        PrintLine(f2n, "  6")
        PrintLine(f2n, "")
        '"Cinematic" - user-specified variable. (Empty value is permitted) 
        PrintLine(f2n, "  7")
        PrintLine(f2n, "") 
        '"Cinematic" - user-specified variable. (Empty value is permitted) 
        PrintLine(f2n, " 40")
        'Scaling factors for the complete dimension. 
        PrintLine(f2n, "1.0")
        PrintLine(f2n, " 41") 
        'Length of the arrows 
        PrintLine(f2n, "0.18")
        PrintLine(f2n, " 42")
        'Distance between the endpoint of the dimension line 'and the coordinate definition point of the extension line 1 and 2. 
        PrintLine(f2n, "0.0625")
        PrintLine(f2n, " 43") 
        'Size of the baseline. 
        PrintLine(f2n, "0.38")
        PrintLine(f2n, " 44")
        'extension of the extension lines beyond the dimension line 
        PrintLine(f2n, "0.18")
        PrintLine(f2n, " 45") 
        'value  of a 0.0 is cancels out the present with the Value dimension $ scale 
        PrintLine(f2n, "0.0")
        PrintLine(f2n, " 46")
        'Distance between limits the defining point 
        PrintLine(f2n, "0.0")
        PrintLine(f2n, " 47") 
        'This value applies only if the line outside the text bits are set ($ dimtoff = no)
        PrintLine(f2n, "0.0")
        PrintLine(f2n, " 48")
        'With this value, the dimension line is specifies the distance to the 'tolerance from the definition point assigned lines (empty spaces). 
        PrintLine(f2n, "0.0")
        PrintLine(f2n, "140") 
        'height of the dimension text (arrow and tolerance are not included with that value) 
        PrintLine(f2n, "0.18")
        PrintLine(f2n, "141") 
        'size of the center marks 
        PrintLine(f2n, "0.09")
        PrintLine(f2n, "142")
        'size of the ticks 
        PrintLine(f2n, "0.0")
        PrintLine(f2n, "143")
        'Factor the exchange of the length of one inch in metric values 
        PrintLine(f2n, "25.4")
        PrintLine(f2n, "144") 
        'Factor of the exchange of the overall length 
        PrintLine(f2n, "1.0")
        PrintLine(f2n, "145")
        'vertical position of the text of the dimension. The height=0.0 the text is printed in the center of the dimension line.  
        PrintLine(f2n, "0.0")
        PrintLine(f2n, "146")
        'scaling factor of the height tolerance text in comparison to the normal text. 
        PrintLine(f2n, "1.0")
        PrintLine(f2n, "147")
        'Distance between dimension line and the dimension text line. 
        PrintLine(f2n, "0.09")
        PrintLine(f2n, " 71")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 72")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 73")
        PrintLine(f2n, "     1")
        PrintLine(f2n, " 74")
        PrintLine(f2n, "     1")
        PrintLine(f2n, " 75")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 76")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 77")
        PrintLine(f2n, "     0")
        PrintLine(f2n, " 78")
        'zero suppression - flag for the output of distances 
        PrintLine(f2n, "     0")
        PrintLine(f2n, "170") 
        PrintLine(f2n, "     0") 
        PrintLine(f2n, "171")
        PrintLine(f2n, "     2")
        PrintLine(f2n, "172")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "173")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "174")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "175")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "176")
        'Color of the dimension line 
        PrintLine(f2n, "     0")
        PrintLine(f2n, "177")
        'Color of the extension lines 
        PrintLine(f2n, "     0") 
        PrintLine(f2n, "178")
        'Color of the dimension text 
        PrintLine(f2n, "     0") 
        PrintLine(f2n, "270")
        PrintLine(f2n, "     2") 
        PrintLine(f2n, "271")
        PrintLine(f2n, "     4") 
        PrintLine(f2n, "272")
        PrintLine(f2n, "     4")
        PrintLine(f2n, "273")
        PrintLine(f2n, "     2")
        PrintLine(f2n, "274")
        PrintLine(f2n, "     2")
        ' This points to the STANDARD text style by its handle, 10, not by its name. It must match
        ' the handle written in the STYLE table.
        PrintLine(f2n, "340") 
        'Handle of the text style 
        PrintLine(f2n, "10")
        PrintLine(f2n, "275")
        PrintLine(f2n, "     0") 
        PrintLine(f2n, "280")
        PrintLine(f2n, "     0") 
        PrintLine(f2n, "281")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "282")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "283")
        PrintLine(f2n, "     1")
        PrintLine(f2n, "284")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "285")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "286")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "287")
        PrintLine(f2n, "     3")
        PrintLine(f2n, "288")
        PrintLine(f2n, "     0")
        PrintLine(f2n, "  0") 
        'End of the DIMSTYLE table.
        PrintLine(f2n, "ENDTAB")

    End Sub

End Class
