''' <summary>
''' Maps each help page of the user manual to a fixed number. The declared order and the names
''' carry no meaning to the help system; only the numeric value selects the page. Renumbering a
''' member sends every caller to a different page, so a value must match the manual's topic
''' number, not a position in this list. The underlying type is Integer, the VB default.
''' </summary>
Public Enum eSAP2000HelpTopic
    ''' <summary>
    ''' No member has the value 0, yet 0 is the default of any field or variable of this type.
    ''' An uninitialised topic therefore names no page. Test with Enum.IsDefined before use.
    ''' CType of any other unlisted Integer to this type also succeeds without error.
    ''' </summary>
    ThreeD_View_Up_Direction = 1

    ''' <summary>
    ''' Declared second and valued 2, one of the few places where list position and value agree.
    ''' Built_Up_I_Section_with_Cover_Plate_Hybrid at 4 and Auto_Select_List at 6 show that this
    ''' agreement does not hold further down, so a topic cannot be found from its declaration
    ''' position.
    ''' </summary>
    AASHTO_PCI_ASBI_Standard = 2

    About_SAP = 3

    ''' <summary>
    ''' Values are not contiguous: 4 sits further down the list and 5 follows 3. Never find a
    ''' neighbouring topic by adding or subtracting 1, or test for membership with a range
    ''' check.
    ''' </summary>
    Access_Database_Import_Log_Form = 5

    ''' <summary>
    ''' Its value, 10, differs from Code_Generated_User_Load_Combinations_for_Code_Form at 799 and
    ''' from Code_Generated_Automatic_Load_Combinations_for_Type_Code_Form at 840. Names that share
    ''' most of their words still open three separate pages, so a search by a shared fragment such
    ''' as Code_Generated matches all three.
    ''' </summary>
    Add_Code_Generated_User_Load_Combinations_Form = 10

    ''' <summary>
    ''' Members are declared mostly in name order, not value order. 305 here sits among values
    ''' in the teens. Sorting by value, such as Enum.GetValues does, gives a different sequence
    ''' from the source.
    ''' </summary>
    Add_Frame_Section_Property_Form = 305

    Add_Grid_at_Selected_Points = 11

    ''' <summary>
    ''' By value, 839 sits between Lateral_Bracing at 838 and
    ''' Code_Generated_Automatic_Load_Combinations_for_Type_Code_Form at 840, though the three names
    ''' lie far apart in the list. Values in the 800s are scattered through the alphabetical
    ''' entries, so nearby lines do not show the highest value in use.
    ''' </summary>
    Add_Show_Plug_Ins = 839

    Add_to_Model_from_Template = 14

    Additional_Frequencies_Form = 15

    Additional_Material_Damping_Form = 16

    Advanced = 807

    ''' <summary>
    ''' 183 falls between Current_Profile_Data_Form at 182 and Customize_Toolbars at 184 by value,
    ''' even though its name places it near the top of the list.
    ''' </summary>
    Advanced_Report_Writer = 183

    Align_Points = 17

    ''' <summary>
    ''' The Alum members run without a break from 18 here to 33 at Alum_View_Revise_Preferences, and
    ''' Aluminum_Frame_Design_Procedure follows at 34. The same actions in the other design families
    ''' carry unrelated numbers. For example, Display_Design_Info is 20 here, 133 for CF, 146 for
    ''' CFSF and 576 for SF. No fixed offset converts a topic from one family to another.
    ''' </summary>
    Alum_Change_Design_Section = 18

    Alum_Delete_Aluminum_Design_Results = 19

    Alum_Display_Design_Info = 20

    Alum_Interactive_Aluminum_Frame_Design = 21

    Alum_Make_Auto_Select_Section_Null = 22

    Alum_Reset_All_Aluminum_Overwrites = 23

    Alum_Reset_Design_Section_to_Last_Analysis = 24

    Alum_Select_Design_Combos = 25

    Alum_Select_Design_Groups = 26

    Alum_Set_Lateral_Displacement_Targets = 27

    Alum_Set_Time_Period_Targets = 28

    Alum_Start_Design_Check_of_Structure = 29

    Alum_Verify_All_Members_Passed = 30

    Alum_Verify_Analysis_vs_Design_Section = 31

    Alum_View_Revise_Overwrites = 32

    Alum_View_Revise_Preferences = 33

    Aluminum_Frame_Design_Procedure = 34

    ''' <summary>
    ''' Set_Analysis_Options also has the value 561. Both names open the same page and compare
    ''' equal. Enum.GetName or ToString on 561 returns one of the two names, and which one is
    ''' not guaranteed. Do not round-trip this value through its name to pick a page-specific
    ''' caption. Enum.GetValues lists 561 twice, so a list built from it holds a duplicate.
    ''' </summary>
    Analysis_Options_Form = 561

    ''' <summary>
    ''' 36 follows 34 at Aluminum_Frame_Design_Procedure in the list. The value between them, 35,
    ''' belongs to Load_Case_Data_Form, which is declared much later under L.
    ''' </summary>
    Analysis_Window = 36

    Angle_Section = 37

    Anti_Symmetry_About_a_Plane = 38

    Applying_Acceleration_Loads = 39

    Area_Automatic_Area_Mesh = 40

    Area_Information_Assignments_Tab = 41

    Area_Information_Form = 42

    Area_Information_Loads_Tab = 43

    Area_Information_Location_Tab = 44

    ''' <summary>
    ''' Several Area_Loads names end in an underscore. Enum.Parse and ToString use the declared name
    ''' exactly, so a lookup by Area_Loads_Gravity_All without the trailing underscore finds no
    ''' member.
    ''' </summary>
    Area_Loads_Gravity_All_ = 45

    Area_Loads_Pore_Pressure_Plane_Asolid_ = 46

    ''' <summary>
    ''' 753 breaks the run 45, 46, 48, 49 of its neighbours. The skipped value 47 belongs to
    ''' Modify_Undeformed_Geometry under M. A range check over the Area_Loads lines therefore misses
    ''' this member and takes in an unrelated topic.
    ''' </summary>
    Area_Loads_Uniform_to_Frame_Shell_ = 753

    Area_Loads_Rotate_Asolid_ = 48

    Area_Loads_Strain = 49

    Area_Loads_Surface_Pressure_All_ = 50

    Area_Loads_Temperature_All_ = 51

    Area_Loads_Uniform_Shell_ = 52

    Area_Loads_Wind_Pressure_Coefficients = 53

    Area_Local_Axes = 54

    Area_Mass = 55

    Area_Material_Property_Overwrites = 56

    Area_Material_Temperature = 57

    ''' <summary>
    ''' 111 is one above Frame_Rebar_Ratio_For_Creep_Analysis at 110. The area and frame variants
    ''' are neighbours by value but are declared under A and F.
    ''' </summary>
    Area_Rebar_Ratio_For_Creep_Analysis = 111

    Area_Sections = 58

    Area_Springs = 59

    Area_Stiffness_Modifiers = 60

    Area_Thickness_Overwrites = 61

    Asolid_Plot_Functions_Form = 62

    Assign_Joint_Patterns = 65

    Assign_Link_Support_Loads_Gravity = 66

    ''' <summary>
    ''' The Gravity variant above is 66, while Deformation_Load and Target_Force are 794 and 795.
    ''' The three Assign_Link_Support_Loads members share a prefix but not a number range.
    ''' </summary>
    Assign_Link_Support_Loads_Deformation_Load = 794

    Assign_Link_Support_Loads_Target_Force = 795

    Assign_to_Groups = 68

    ''' <summary>
    ''' 756 sits between Frame_Hinge_Property_Data_for_Property_Name_Form_Force_Controlled at 755
    ''' and Hinge_Overwrites at 757. Hinge topics added later take values near one another while
    ''' their names spread across A, F and H.
    ''' </summary>
    Auto_Hinge_Assignment_Data_Form = 756

    Auto_Refresh = 69

    Auto_Regenerate_Hinges_After_Import = 805

    Auto_Save_Model = 70

    ''' <summary>
    ''' 6 is one of the low values. The three Cold_Formed sections continue with 7, 8 and 9, far
    ''' below in the list.
    ''' </summary>
    Auto_Select_List = 6

    Axisymmetric_Solid_Asolid_Section_Data_Form = 739

    Axisymmetry = 72

    Base_Functions_Form = 83

    Batch_File_Control = 84

    Batch_File_Path_Form = 85

    Beam_Constraints_Form = 86

    Bibliography = 88

    Body_Constraints_Form = 89

    Box_Tube_Section = 90

    Bridge_Girder_Force_Output_Location_Form = 754

    Bridge_Precast_I_Girder = 768

    Bridge_Precast_U_Girder = 767

    Bridge_Section_Points_for_Bridge_Section_Name_Form = 119

    ''' <summary>
    ''' 120 immediately follows 119 on the line above. This pair is one of the places where adjacent
    ''' lines also hold adjacent values.
    ''' </summary>
    Bridge_Section_Points_for_Bridge_Section_Name_Form_Reference_Line = 120

    Buckling_Form = 125

    Built_Up_Hybrid_I_Section = 75

    ''' <summary>
    ''' Declared after Built_Up_Hybrid_I_Section at 75 yet valued 74, so these two lines descend by
    ''' value. Walking the list top to bottom does not give ascending numbers even between
    ''' neighbours.
    ''' </summary>
    Built_Up_Hybrid_U_Section = 74

    ''' <summary>
    ''' Low numbers such as 4, 6 to 9, 12 and 13 are spread through the alphabetical list. A new
    ''' member must take the manual's number, not the next free number after its alphabetical
    ''' neighbour.
    ''' </summary>
    Built_Up_I_Section_with_Cover_Plate_Hybrid = 4

    ''' <summary>
    ''' 750 is unrelated to the hybrid variant at 4 on the line above. The two cover-plate sections
    ''' open different pages despite their similar names.
    ''' </summary>
    Built_Up_I_Section_with_Cover_Plates = 750

    Cable_Geometry_Form = 793

    Cable_Line_Mass = 771

    ''' <summary>
    ''' Cable_Loads 777 to 782 run in order here. The Cable members with lower values, 771 to 776,
    ''' are declared around them. For example, Cable_Line_Mass at 771 is declared before the loads
    ''' and Cable_Material_Property_Overwrites at 772 after them.
    ''' </summary>
    Cable_Loads_Deformation = 777

    Cable_Loads_Distributed = 778

    Cable_Loads_Gravity = 779

    Cable_Loads_Strain = 780

    Cable_Loads_Target_Force = 781

    Cable_Loads_Temperature = 782

    Cable_Material_Property_Overwrites = 772

    Cable_Material_Temperature = 773

    Cable_Output_Stations = 774

    ''' <summary>
    ''' 268 sits among the Frame values, between Frame_Automatic_Frame_Mesh at 267 and
    ''' Frame_End_Length_Offsets at 269. Select_Cable_Properties at 543 and Assign_Cable_Properties
    ''' at 1878 are separate topics with their own numbers.
    ''' </summary>
    Cable_Properties = 268

    Cable_Property_Modifiers = 775

    Cable_Reverse_Connectivity = 776

    Cable_Section_Data_Form = 126

    Cable_Sections = 127

    Calculator = 128

    Capture_Enhanced_Metafile = 129

    Capture_Picture = 130

    ''' <summary>
    ''' The CF members run without a break from 131 to 143. CF_View_Revise_Preferences then takes
    ''' 171, because 144 opens the CFSF block at CFSF_Change_Design_Section.
    ''' </summary>
    CF_Change_Design_Section = 131

    CF_Delete_Concrete_Design_Results = 132

    CF_Display_Design_Info = 133

    CF_Interaction_Surface_for_Section_Form = 134

    CF_Interactive_Concrete_Frame_Design = 135

    CF_Interactive_Concrete_Frame_Design_Interaction_Surface_for_Section = 136

    CF_Reset_All_Concrete_Overwrites = 137

    CF_Reset_Design_Section_to_Last_Analysis = 138

    CF_Select_Design_Combos = 139

    CF_Start_Design_Check_of_Structure = 140

    CF_Verify_All_Members_Passed = 141

    CF_Verify_Analysis_vs_Design_Section = 142

    CF_View_Revise_Overwrites = 143

    CF_View_Revise_Preferences = 171

    CFSF_Change_Design_Section = 144

    CFSF_Delete_Cold_Formed_Steel_Design_Results = 145

    CFSF_Display_Design_Info = 146

    CFSF_Interactive_Cold_Formed_Steel_Frame_Design = 147

    CFSF_Make_Auto_Select_Section_Null = 148

    CFSF_Reset_All_Cold_Formed_Steel_Overwrites = 149

    CFSF_Reset_Design_Section_to_Last_Analysis = 150

    CFSF_Select_Design_Combos = 151

    CFSF_Select_Design_Groups = 152

    CFSF_Set_Lateral_Displacement_Targets = 153

    CFSF_Set_Time_Period_Targets = 154

    CFSF_Start_Design_Check_of_Structure = 155

    CFSF_Verify_All_Members_Passed = 156

    CFSF_Verify_Analysis_vs_Design_Section = 157

    CFSF_View_Revise_Overwrites = 158

    ''' <summary>
    ''' 166 follows CFSF_Verify_Analysis_vs_Design_Section at 157 in the list. The values between
    ''' them go to Change_Labels at 159 and to the sections and commands declared next.
    ''' </summary>
    CFSF_View_Revise_Preferences = 166

    Change_Labels = 159

    Channel_Section = 160

    Choose_Tables_For_Form = 161

    Circle_Section = 162

    Clear_Display_of_Assigns = 163

    Clear_Selection = 164

    Clipped = 165

    ''' <summary>
    ''' 7, 8 and 9 are consecutive for the three Cold_Formed sections, which makes this one of the
    ''' few runs of low values that stays together in the list.
    ''' </summary>
    Cold_Formed_C_Section = 7

    Cold_Formed_Hat_Section = 8

    Cold_Formed_Z_Section = 9

    Code_Generated_Automatic_Load_Combinations_for_Type_Code_Form = 840

    Code_Generated_User_Load_Combinations_for_Code_Form = 799

    Colors = 168

    Concrete_Flat_Slab = 170

    Concrete_Frame_Design_Procedure = 172

    Concrete_Shell_Section_Design_Parameters_Form = 738

    Concrete_Shell_Section_Quick_Start_Parameters_Form = 748

    Concrete_Tee_Beam = 173

    Connect = 174

    Contents_and_Index = 175

    Coord_System_Location_and_Orientation_Form = 176

    Copy_Assigns = 177

    ''' <summary>
    ''' 64 sits between Graphic_Mode_Settings_Form at 63 and Assign_Joint_Patterns at 65 by value.
    ''' None of the three names is near the others in the list.
    ''' </summary>
    Create_Analysis_Model = 64

    Create_Cyclic_Animation_Video = 178

    Create_Multi_Step_Animation_Video = 179

    Create_Video = 181

    Current_Profile_Data_Form = 182

    Curve_Interaction_Surface_Definition_For_Property_Name_Form = 343

    Curved_Frame_Geometry_Form = 436

    Customize_Toolbars = 184

    Cut_Copy_and_Paste = 185

    Cyclic_Symmetry = 186

    Damping = 187

    Database_Table_Form = 188

    Database_Table_Named_Sets_Form = 189

    Define_Area_Sections = 191

    Define_Bridge_Loads_Vehicles = 193

    Define_Coordinate_Systems_Grid = 194

    Define_Fibers_For_Hinge_Number_Form = 195

    Define_Frequency_Dep_Link_Props = 196

    ''' <summary>
    ''' Declared before Define_Grid_System_Data_Form but valued 198 against its 197. Sorting by name
    ''' and sorting by value put these two lines in opposite order.
    ''' </summary>
    Define_Grid_Data_for_Named_Coordinate_System_Form_Glue_to_Grid_Line = 198

    Define_Grid_System_Data_Form = 197

    Define_Joint_Constraints = 199

    Define_Joint_Constraints_Add_New_Constraint_button = 200

    Define_Joint_Constraints_Delete_Constraint_button = 201

    Define_Joint_Constraints_Modify_Show_Constraint_button = 202

    Define_Link_Support_Properties = 204

    ''' <summary>
    ''' 190 is next to Define_Area_Sections at 191, Define_Moving_Loads at 192 and
    ''' Define_Bridge_Loads_Vehicles at 193. Define_Moving_Load_Case_Results_Saved, declared a few
    ''' lines below, is 118.
    ''' </summary>
    Define_Load_Cases = 190

    Define_Load_Patterns = 205

    Define_Materials = 207

    Define_Moving_Load_Case_Results_Saved = 118

    Define_Moving_Loads = 192

    Define_Parabolic_Tendon_Layout_for_Line_Object_Number_Form = 208

    Define_Paths = 203

    Define_Power_Spectral_Density_Function = 210

    Define_Response_Spectrum_Functions = 212

    Define_Solid_Property = 213

    Define_Steady_State_Function = 214

    Define_Time_History_Function = 215

    Define_Vehicle_Classes = 216

    Define_Vehicles = 217

    Delete = 218

    Deselect = 219

    Diaphragm_Constraints_Form = 220

    Dimensions_Tolerances = 221

    Dimensions_Tolerances_Screen_Snap_to_Tolerance = 222

    Disconnect = 223

    Display_Member_Rating_Results_Form = 926

    ''' <summary>
    ''' Divide_Areas at 398 and DivideAreas at 1918 differ only by an underscore but hold different
    ''' values. The same holds for Divide_Solids at 399 and DivideSolids at 1919. A name match that
    ''' ignores underscores cannot tell them apart.
    ''' </summary>
    Divide_Areas = 398

    Divide_Frames = 224

    Divide_Solids = 399

    Document_File_Path = 225

    Documentation = 226

    ''' <summary>
    ''' Placed among the D entries by name, but only its value, 414, reaches the help system.
    ''' Moving the line changes nothing at run time.
    ''' </summary>
    Multi_Step_Moving_Live_Load_Pattern_Generation_Form = 414

    Documentation_to_Word = 227

    Double_Angle_Section = 228

    Double_Channel_Section = 229

    Drag_and_Inertia_Coefficients_Form = 230

    Draw_1_Joint_Link = 231

    Draw_2_Joint_Link_Element = 232

    Draw_Developed_Elevation_Definition = 233

    Draw_Edit_General_Reference_Line = 234

    Draw_Frame_Cable_Tendon = 235

    Draw_Mode = 237

    Draw_Move_Tendon_Form = 238

    Draw_Poly_Area = 239

    Draw_Rectangular_Area = 240

    Draw_Reference_Point = 241

    Draw_Section_Cuts = 242

    Draw_Special_Joint = 243

    Drawing_Controls = 244

    Edit_Curved_Frame_Cable = 245

    Edit_Format_File = 802

    Edit_Reference_Line_Form = 246

    Edit_Tendon_Profile = 247

    Energy_Functions_Form = 248

    Equal_Constraint_Form = 251

    Equal_Displacement_Behavior = 250

    Event_Lumping_Tolerance = 252

    Expand_Shrink_Areas = 765

    Export_AutoCAD_dxf_dwg_File = 253

    Export_CIS_2_Step_File = 254

    Export_FrameWorks_Plus_File = 255

    Export_IGES_igs_File = 256

    Export_ProSteel_Database_Export = 746

    Export_SAP2000_MS_Access_Database_mdb_File = 257

    Export_SAP2000_MS_Excel_Spreadsheet_xls_File = 258

    Export_SAP2000_s2k_Text_File = 259

    Export_SASSI = 260

    Export_SASSI_House_Input_Form = 206

    Export_Steel_Detailing_Neutral_File = 261

    Extrude = 262

    FEMA_440_Soil_Structure_Interaction_Form = 725

    File_Power_Spectral_Density_Function = 264

    File_Steady_State_Function = 265

    Find_and_Replace = 266

    Frame_Automatic_Frame_Mesh = 267

    Frame_End_Length_Offsets = 269

    Frame_End_Skews = 270

    Frame_Element_Internal_Forces_Output_Conventions = 297

    Frame_Fireproofing = 282

    Frame_Hinge_Property_Data_for_Property_Name_Form = 300

    ''' <summary>
    ''' 755 is far from the base form at 300 two lines up. A suffix such as _Force_Controlled names
    ''' a separate page with its own number, not an offset from the base topic.
    ''' </summary>
    Frame_Hinge_Property_Data_for_Property_Name_Form_Force_Controlled = 755

    Frame_Hinge_Property_Data_for_Property_Name_Fiber_Form = 299

    Frame_Hinge_Property_Data_for_Property_Name_PPM_Form = 301

    Frame_Hinge_Property_Data_Form = 302

    Frame_Hinges = 272

    Frame_Insertion_Point = 273

    Frame_Line_Mass = 275

    Frame_Line_Springs = 276

    Frame_Local_Axes = 287

    Frame_Loads_Auto_Wave_Loading_Parameters = 277

    Frame_Loads_Deformation = 292

    Frame_Loads_Distributed = 278

    Frame_Loads_Gravity = 279

    Frame_Loads_Open_Structure_Wind_Parameters = 280

    Frame_Loads_Point = 281

    Frame_Loads_Strain = 283

    Frame_Loads_Target_Force = 306

    Frame_Loads_Temperature = 284

    Frame_Material_Property_Overwrites = 288

    Frame_Material_Temperature = 285

    ''' <summary>
    ''' Has its own number, 71, separate from Frame_Material_Temperature at 285. The two names
    ''' open different pages. Code that strips a trailing digit to match names would merge them.
    ''' </summary>
    Frame_Material_Temperature1 = 71

    ''' <summary>
    ''' 67 differs from AssignFrameLoadsTransferLoadOptionDialogBox at 1867 in the appended block.
    ''' The two names point to two numbers.
    ''' </summary>
    Frame_Object_Load_Transfer_Options_Form = 67

    Frame_Output_Stations = 290

    Frame_P_Delta_Forces = 291

    Frame_Path = 274

    Frame_Plot_Functions_Form = 303

    Frame_Property_Modifiers = 289

    Frame_Rebar_Ratio_For_Creep_Analysis = 110

    Frame_Releases_and_Partial_Fixity = 293

    Frame_Reverse_Connectivity = 294

    Frame_Section = 304

    Frame_Section_Databases = 751

    Frame_Sections = 271

    Frame_Tension_Compression_Limits = 744

    Frequency_Dep_Link_Props = 307

    Frequency_Dependent_Link_Property_Data_Form = 308

    General_Section = 311

    Generalized_Displacement_Plot_Functions = 313

    Generalized_Displacements = 314

    Generate_Edge_Constraints = 315

    Geometric_Nonlinearity_Parameters = 316

    Get_Previous_Selection = 317

    Getting_Help = 318

    ''' <summary>
    ''' 63 here and Graphics_Mode at 642 on the next line are separate topics, although their names
    ''' differ by little.
    ''' </summary>
    Graphic_Mode_Settings_Form = 63

    Graphics_Mode = 642

    Grid_Line_Form = 319

    Grid_System_Data_Form = 320

    Groups = 321

    Hinge_Interaction_Surface_for_Property_Name_Interacting_Hinge_Type = 298

    Hinge_Overwrites = 757

    Hinge_Properties = 322

    Hinge_Properties_Frame_Hinge_Property_Data = 323

    Hinge_Properties_Generated_Hinge_Properties = 324

    Hinge_Unloading_Method = 325

    Hyperstatic_Form = 837

    Hysteretic_Damping_Form = 327

    I_Wide_Flange_Section = 328

    Import_AutoCAD_dxf_dwg_File = 329

    Import_CIS_2_Step_File = 330

    Import_Frame_Section_Property_Form = 309

    Import_FrameWorks_Plus_File = 331

    Import_IGES_File = 332

    Import_NASTRAN_dat_file = 333

    ''' <summary>
    ''' The import topic is 167 and the matching Export_ProSteel_Database_Export is 746. The import
    ''' and export pairs in this list do not share an offset.
    ''' </summary>
    Import_ProSteel_Exchange_Database_Import = 167

    Import_SAP2000_MS_Access_Database_mdb_File = 334

    Import_SAP2000_MS_Excel_Spreadsheet_xls_File = 335

    Import_SAP2000_V6_or_V7_s2k_File = 336

    Import_SAP2000_V8_to_11_s2k_Text_File = 337

    Import_SAP90_Text_Input_File = 338

    Import_STAAD_GTSTRUDL_std_gti_file = 339

    Import_Tabular_Database_Form = 340

    Import_Tabular_Database_Import_Options_Form = 341

    Initial_Conditions = 342

    Interactive_Database_Editing = 344

    Interactive_Database_Editing_Form = 345

    Interactive_Database_Import_Log_Form = 346

    Interactive_Editing_Tabular_Database_Import_Options_Form = 347

    Intersecting_Line = 348

    Join_Frames = 349

    Joint_Constraints = 350

    Joint_Element_Output_Conventions = 351

    Joint_Loads_Displacements = 352

    Joint_Loads_Forces = 353

    Joint_Local_Axes = 354

    Joint_Masses = 355

    Joint_Panel_Zones = 356

    Joint_Panel_Zones_Local_Axis = 357

    Joint_Patterns = 358

    Joint_Plot_Functions_Form = 359

    Joint_Restraints = 360

    Joint_Springs = 361

    Joist_Properties_User = 296

    Kappa_Factor = 362

    Lateral_Bracing = 838

    Line_Constraints_Form = 367

    Line_Information_Assignments_Tab = 368

    Line_Information_Form = 369

    Line_Information_Loads_Tab = 370

    Line_Information_Location_Tab = 371

    Linear_Direct_Integration_History_Form = 372

    Linear_Modal_History_Form = 373

    Linear_Multi_Step_Static_Form = 374

    Linear_Static_Form = 375

    Link_Element_Internal_Force_Output_Convention = 376

    Link_Information_Assignments_Tab = 377

    Link_Information_Form = 378

    Link_Information_Loads_Tab = 379

    Link_Information_Location_Tab = 380

    Link_Plot_Functions_Form = 381

    Link_Property_Modifier = 91

    Link_Support_Directional_Properties_Form = 382

    Link_Support_Local_Axes = 383

    Link_Support_Properties = 384

    ''' <summary>
    ''' Has its own number, 385, separate from Link_Support_Properties at 384. The two names
    ''' open different pages.
    ''' </summary>
    Link_Support_Properties1 = 385

    Link_Support_Property_Data_Form = 386

    Load_Application_Control_for_Nonlinear_Static_Analysis_Form = 387

    ''' <summary>
    ''' 35 places this form among the A values by number, between Aluminum_Frame_Design_Procedure at
    ''' 34 and Analysis_Window at 36.
    ''' </summary>
    Load_Case_Data_Form = 35

    Load_Case_Tree_Form = 76

    Load_Combination = 169

    Local_Constraint_Form = 388

    Locking_and_Unlocking_the_Model = 389

    Main_Help = 390

    Marine_Growth_Data_Form = 391

    Mass_and_Stiffness_Proportional_Damping_Form = 392

    Mass_Source = 393

    Material_Property_Options_Form = 699

    Material_Property_Time_Dependent_Plot_Form = 760

    Material_Stress_Strain_Curve_Plot_Form = 394

    Merge_Areas = 764

    Merge_Duplicates = 395

    Merge_Joints = 396

    Merge_Numbers = 397

    Modal_Damping_Form = 400

    Modal_Form = 401

    Modeling_Process = 402

    Modify_Show_Comments_and_Log = 403

    Modify_Show_Database_Table_Format_Form = 406

    Modify_Show_Project_Information = 404

    Modify_Undeformed_Geometry = 47

    Moment_Diagram_on_Tension_Side = 408

    Moment_Rotation_Data_for_Property_Name_Form = 409

    Move = 410

    Move_Path_Form = 411

    Moving_Load_Form = 413

    Named_Property_Sets = 836

    Named_Report_Form = 415

    Named_Sets = 416

    New_Labels = 419

    New_Model = 420

    Nonlinear_Direct_Integration_History_Form = 421

    ''' <summary>
    ''' 528 breaks the run of Nonlinear forms at 421 to 426. Reverse_Local_3 takes 529 and
    ''' Reverse_Connectivity takes 527 under R.
    ''' </summary>
    Nonlinear_Material_Data_Form = 528

    Nonlinear_Modal_History_Form = 422

    Nonlinear_Parameters_Form = 423

    Nonlinear_Static_Form = 424

    NonLinear_Static_Pushover_Analysis = 425

    Nonlinear_Static_Staged_Construction_Form = 426

    ''' <summary>
    ''' 12, and Section_Designer_Section at 13, complete the low values that belong to section
    ''' types. They are declared under N and S.
    ''' </summary>
    Nonprismatic = 12

    Notes_Form = 759

    Nudge_Feature = 427

    Open = 428

    Output_Options_Form = 429

    Override_Diaphragm_Eccentricities_Form = 431

    Override_Structural_Behavior_Type_Form = 432

    Overwrite_Frame_Design_Procedure = 433

    Pan = 434

    Panel_Zone_Output_Conventions = 435

    Parameters_for_ATC_40_Capacity_Spectrum_Form = 741

    Parameters_for_Base_Shear_vs_Monitored_Displ_Form = 742

    Parameters_for_FEMA_356_Coefficient_Method_Form = 743

    Parameters_for_FEMA_440_Equivalent_Linearization_Form = 745

    Paste_Assigns = 439

    Path_Data_Form = 363

    Pipe_Section = 440

    Plane_Plot_Functions_Form = 441

    Plane_Section_Data_Form = 737

    Plate_Constraint_Form = 442

    Plot_Function_Trace_Named_Sets_Form = 443

    Plot_Functions = 444

    Plot_Functions_Form = 445

    Point_Information_Assignments_Tab = 446

    Point_Information_Form = 447

    Point_Information_Loads_Tab = 448

    Point_Information_Location_Tab = 449

    Pointer_Window = 450

    Power_Spectral_Density_Form = 451

    ''' <summary>
    ''' 749 here differs from Bridge_Precast_I_Girder at 768, and Precast_U_Girder at 766 differs
    ''' from Bridge_Precast_U_Girder at 767. The Bridge_ prefix names separate pages.
    ''' </summary>
    Precast_I_Girder = 749

    Precast_U_Girder = 766

    Previous_Zoom = 454

    Print_Graphics = 455

    Print_Setup_for_Graphics = 456

    Print_Tables = 457

    ''' <summary>
    ''' The tutorial problems use 458 plus the letter's zero-based place in the alphabet. For
    ''' example, S is the 19th letter, so 458 + 18 = 476. The numbers 475 and 481 have no member
    ''' here, so a loop over 458 to 483 meets undefined values.
    ''' </summary>
    Problem_A = 458

    Problem_B = 459

    Problem_C = 460

    Problem_D = 461

    Problem_E = 462

    Problem_F = 463

    Problem_G = 464

    Problem_H = 465

    Problem_I = 466

    Problem_J = 467

    Problem_K = 468

    Problem_L = 469

    Problem_M = 470

    Problem_N = 471

    Problem_O = 472

    Problem_P = 473

    Problem_Q = 474

    ''' <summary>
    ''' 476 follows Problem_Q at 474 directly in the list. No member has the value 475.
    ''' </summary>
    Problem_S = 476

    Problem_T = 477

    Problem_U = 478

    Problem_V = 479

    Problem_W = 480

    ''' <summary>
    ''' 482 follows Problem_W at 480 directly in the list. No member has the value 481.
    ''' </summary>
    Problem_Y = 482

    ''' <summary>
    ''' R and X have no member. R is the 18th letter, giving 458 + 17 = 475, and X is the 24th,
    ''' giving 458 + 23 = 481. These are the two gaps in the Problem run.
    ''' </summary>
    Problem_Z = 483

    ''' <summary>
    ''' 484 is one past Problem_Z. A range check from 458 to 484 also takes in this introduction
    ''' topic.
    ''' </summary>
    Problems_Introduction = 484

    Properties_of_Object_Forms = 486

    Property_Data_Form = 487

    Property_Stiffness_Modification_Factors_Form = 488

    Pushover_Curve_Form = 489

    Pushover_Parameter_Sets = 631

    Quick_Draw_Area = 490

    Quick_Draw_Braces = 491

    Quick_Draw_Frame_Cable_Tendon = 492

    Quick_Draw_Link = 493

    Quick_Draw_Secondary_Beams = 494

    Quick_Grid_Lines_Form = 418

    Radius = 495

    Recalculate_Bridge_Section_Girder_Spacing_Form = 769

    Rectangular_Section = 496

    Refresh_View = 497

    Refresh_Window = 498

    Reinforcement_Bar_Sizes = 499

    Reinforcement_Data_Form = 500

    Remove_Selection_from_View = 501

    Replicate = 502

    Replicate_Options_Form = 503

    Report_Item_Blank_Lines_Form = 504

    Report_Item_Cover_Page_Form = 505

    Report_Item_Filename = 506

    Report_Item_Font_Form = 507

    Report_Item_Page_Setup_Form = 508

    Report_Item_Section_Form = 509

    Report_Item_Text_Form = 510

    Report_Picture_Form = 511

    ''' <summary>
    ''' 801 here and Report_Setup_Form at 512 on the next line are different pages. The _Form suffix
    ''' does not mark the same topic.
    ''' </summary>
    Report_Setup = 801

    Report_Setup_Form = 512

    Request_Module_License = 513

    Reset_Toolbars = 514

    ''' <summary>
    ''' The Response_Spectrum values are spread out: 515 to 524 for several older codes, then 720,
    ''' 770, 798 and 843 to 850 for others. The Response_Spectrum_ prefix does not mark a single
    ''' number range.
    ''' </summary>
    Response_Spectrum_AASHTO_2007_Function_Definition_Form = 720

    Response_Spectrum_AS11704_2007_Function_Definition_Form = 798

    Response_Spectrum_BOCA96_Function_Definition_Form = 515

    Response_Spectrum_Chinese_2002_Function_Definition_Form = 843

    Response_Spectrum_Code_Function_Definition_Form = 516

    Response_Spectrum_EuroCode_8_Function_Definition_Form = 517

    Response_Spectrum_Eurocode8_2004_Function_Definition_Form = 844

    Response_Spectrum_Form = 518

    Response_Spectrum_IBC_2006_Function_Definition_Form = 845

    ''' <summary>
    ''' Has its own number, 770. No member named without the trailing 1 appears beside it.
    ''' </summary>
    Response_Spectrum_IBC2003_Function_Definition_Form1 = 770

    Response_Spectrum_NBCC_2005_Function_Definition_Form = 848

    Response_Spectrum_NBCC95_Function_Definition_Form = 520

    Response_Spectrum_NEHRP_97_Function_Definition_Form = 521

    Response_Spectrum_NZS11704_2004_Function_Definition_Form = 850

    Response_Spectrum_NZS4203_1992_Function_Definition_Form = 522

    Response_Spectrum_UBC_94_Function_Definition_Form = 523

    Response_Spectrum_UBC_97_Function_Definition_Form = 524

    Restore_Previous_Selection = 525

    Results_Saved_for_Nonlinear_Static_Load_Cases_Form = 526

    Reverse_Connectivity = 527

    Reverse_Local_3 = 529

    Right_Mouse_Button = 530

    Rod_Constraint_Form = 531

    Save_and_Save_As = 532

    Save_Named_Display = 670

    Section_Cut_Advanced_Axes_Form = 533

    Section_Cut_Output_Conventions = 534

    Section_Cut_Plot_Function = 535

    Section_Cuts = 536

    Section_Cuts_Section_Cuts_Data = 537

    Section_Designer_Section = 13

    Seismic_Loading_Form = 538

    Select_3D_Box = 539

    Select_All = 540

    Select_Area_Sections = 541

    Select_Bridge_Deck_Section_Type_Form = 542

    Select_Cable_Properties = 543

    Select_Database_Table_Named_Set_Form = 544

    Select_Frame_Sections = 545

    Select_Groups = 546

    Select_Invert_Selection = 547

    Select_Joint_Constraints = 548

    Select_Labels = 549

    Select_Link_Properties = 550

    Select_Plot_Function_Trace_Named_Set_Form = 551

    Select_Solid_Properties = 552

    Select_Tendon_Properties = 553

    Select_XY_Plane = 554

    Select_XZ_Plane = 555

    Select_YZ_Plane = 556

    Selection_List = 557

    ''' <summary>
    ''' Declared among the S entries although its value, 80, lies near the other low numbers.
    ''' Its position in the source has no effect.
    ''' </summary>
    Seastate_Load_Pattern_Form = 80

    ''' <summary>
    ''' Set_2_D_View at 558 and Set2DView at 1979 are separate members, as are Set_3_D_View at 559
    ''' and Set3DView at 1980. They differ only in underscores, so each name opens its own page.
    ''' </summary>
    Set_2_D_View = 558

    Set_3_D_View = 559

    ''' <summary>
    ''' Shares 561 with Analysis_Options_Form. Changing either value alone splits them onto
    ''' separate pages. Keep both in step if they must stay on one page.
    ''' </summary>
    Set_Analysis_Options = 561

    Set_Axis_Labels_and_Range_Form = 430

    Set_Calculator_Memory = 562

    Set_Current_Format_File_Source = 563

    Set_Current_Table_Name_Source = 803

    Set_Default_File_Paths = 564

    Set_Display_Options = 565

    ''' <summary>
    ''' Set_Limits at 566 and SetLimits at 1981 differ only by an underscore and hold different
    ''' values.
    ''' </summary>
    Set_Limits = 566

    ''' <summary>
    ''' 560 is declared after 566 even though it comes before 561 and 562 by value.
    ''' </summary>
    Set_Load_Cases_to_Run_and_Run_Analysis = 560

    Set_Menu_Level = 567

    Set_Program_Default_Display_Units = 569

    Set_Reshape_Element_Mode = 570

    Set_Reshape_Element_Mode_Reshaping_Point_Objects = 571

    Set_Select_Mode = 572

    ''' <summary>
    ''' The SF members run from 573 to 590, with the shared 584 counted once.
    ''' SF_View_Revise_Preferences stands apart at 662.
    ''' </summary>
    SF_API_Punching_Load_Joint_Assigns = 573

    SF_Change_Design_Section = 574

    SF_Delete_Steel_Design_Results = 575

    SF_Display_Design_Info = 576

    SF_Interactive_API_Punching_Load_Check = 577

    SF_Interactive_Steel_Frame_Design = 578

    SF_Make_Auto_Select_Section_Null = 579

    SF_Reset_All_Steel_Overwrites = 580

    SF_Reset_Design_Section_to_Last_Analysis = 581

    SF_Select_Design_Combos = 582

    SF_Select_Design_Groups = 583

    ''' <summary>
    ''' Shares 584 with SF_Set_Lateral_Displacement_Targets on the next line. Both open one
    ''' page. A name looked up from 584 may come back as either member.
    ''' </summary>
    SF_Set_Displacement_Targets = 584

    ''' <summary>
    ''' Same value as SF_Set_Displacement_Targets. Code that switches on this enum cannot have
    ''' separate Case branches for the two names, because both are the constant 584. A second
    ''' Case 584 never runs.
    ''' </summary>
    SF_Set_Lateral_Displacement_Targets = 584

    SF_Set_Time_Period_Targets = 585

    SF_Start_API_Punching_Load_Check = 586

    SF_Start_Design_Check_of_Structure = 587

    SF_Verify_All_Members_Passed = 588

    SF_Verify_Analysis_vs_Design_Section = 589

    SF_View_Revise_Overwrites = 590

    ''' <summary>
    ''' 662 sits next to Steel_Frame_Design_Procedure at 663. Each of the CF, CFSF and SF families
    ''' places its View_Revise_Preferences outside its main run.
    ''' </summary>
    SF_View_Revise_Preferences = 662

    Shell_Element_Internal_Forces_Stresses_Output_Convention = 591

    Shell_Plot_Functions_Form = 592

    Shell_Section_Data_Form = 736

    Shell_Section_Layer_Definition_Form = 735

    Show_All = 594

    Show_Axes = 595

    Show_Bounding_Plane = 596

    Show_Deformed_Shape = 599

    Show_Duplicates = 600

    Show_Floating_Property_Window = 601

    Show_Force_Stresses_Joints = 602

    Show_Force_Stresses_Links = 603

    Show_Forces_Stresses_Asolids = 604

    Show_Forces_Stresses_Frames_Cables_Tendons = 605

    Show_Forces_Stresses_Planes = 606

    Show_Forces_Stresses_Shells = 607

    Show_Forces_Stresses_Solids = 608

    Show_Grids = 609

    Show_Hinge_Results = 740

    Show_Influence_Lines = 610

    Show_Input_Output_Text_File = 611

    Show_Load_Assigns_Areas = 613

    Show_Load_Assigns_Frame_Cable_Tendon = 614

    Show_Load_Assigns_Joints = 615

    Show_Load_Assigns_Link = 616

    Show_Load_Assigns_Solids = 617

    Show_Miscellaneous_Assigns_Area = 618

    Show_Miscellaneous_Assigns_Frame_Cable_Tendon = 619

    Show_Miscellaneous_Assigns_Joints = 620

    Show_Miscellaneous_Assigns_Link = 621

    Show_Miscellaneous_Assigns_Solid = 622

    Show_Named_View = 77

    Show_Response_Spectrum_Curves = 623

    Show_Result_Values_While_Scrolling = 624

    Show_Selection_Only = 625

    Show_Tables = 626

    Show_Tips_at_Startup = 627

    Show_Tool_Tips_in_Forms = 452

    Show_Undeformed_Shape = 628

    ''' <summary>
    ''' Show_Virtual_Work_Diagram at 629, Virtual_Work_Diagram_Form at 724 and
    ''' DisplayVirtualWorkDiagram at 1915 are three separate members with three values.
    ''' </summary>
    Show_Virtual_Work_Diagram = 629

    Sign_Convention = 630

    Sloped = 632

    Sloped_Max = 633

    Snap_To = 634

    Solid_Automatic_Solid_Mesh = 635

    Solid_Generate_Edge_Constraints = 636

    Solid_Information_Form = 637

    Solid_Information_Loads_Tab = 638

    Solid_Information_Location_Tab = 639

    Solid_Loads_Gravity = 640

    Solid_Loads_Pore_Pressure = 641

    ''' <summary>
    ''' 643 follows Solid_Loads_Pore_Pressure at 641. 642 belongs to Graphics_Mode, so the
    ''' Solid_Loads values are not one unbroken range.
    ''' </summary>
    Solid_Loads_Strain = 643

    Solid_Loads_Surface_Pressure = 644

    Solid_Loads_Temperature = 645

    Solid_Local_Axes = 646

    Solid_Material_Temperature = 647

    Solid_Plot_Functions_Form = 648

    Solid_Properties = 649

    Solid_Property_Data_Form = 650

    Solid_Surface_Spring = 651

    Solid_Switch_Faces = 652

    Solution_Control = 653

    Solution_Control_Nonlinear_Direct_Integration_Time_History = 654

    Solution_Control_Nonlinear_Modal_Time_History = 655

    Solution_Control_Nonlinear_Static_Analysis = 656

    Sound = 657

    Specified_Coordinate_Range = 763

    Spectrum_from_File_Response_Spectrum_Function_Definition_Form = 658

    Spring_Multilinear_Properties_Form = 752

    Starting_SAP2000_from_the_Command_Line = 660

    Steady_State_Form = 661

    Steel_Detailing_Neutral_File = 796

    Steel_Frame_Design_Procedure = 663

    Steel_Girder = 664

    Step_by_Step_Hinge_Formation = 665

    Step_by_Step_Pushover_Forces = 666

    Stiffness_to_Use = 667

    Symmetry_About_a_Plane = 668

    Symmetry_About_a_Point = 669

    Tee_Section = 672

    Temperature_Dependent_Material_Properties = 761

    Template_2D_Frames = 673

    Template_2D_Trusses = 674

    Template_3D_Frames = 675

    Template_3D_Trusses = 676

    Template_Beam = 677

    Template_Blank = 678

    ''' <summary>
    ''' The Template members run from 673 to 678 and resume here at 682. A loop over the Template
    ''' values meets numbers that no Template member holds.
    ''' </summary>
    Template_Flat_Slab = 682

    Template_Grid_Only = 683

    Template_Plates_and_Pipes = 684

    Template_Shells = 685

    Template_Solid_Models = 686

    Template_Staircases = 687

    Template_Storage_Structures = 688

    Template_Underground_Concrete = 689

    Template_Wall = 690

    Tendon_Data_for_Line_Object_Form = 691

    ''' <summary>
    ''' 1852 is the largest value in the list. The next highest is 926. A lookup table indexed
    ''' by value must be sized past 1852, not by the member count. Otherwise this topic falls
    ''' outside it.
    ''' </summary>
    Tendon_Layout_Data_Form_Precast_Box = 1852

    Tendon_Load_Form = 693

    Tendon_Local_Axes = 784

    Tendon_Loads_Deformation = 787

    Tendon_Loads_Gravity = 788

    Tendon_Loads_Strain = 789

    Tendon_Loads_Target_Force = 790

    Tendon_Loads_Temperature = 791

    Tendon_Material_Temperature = 785

    Tendon_Properties = 295

    Tendon_Quick_Start_Templates_Form = 695

    Tendon_Response_Form = 73

    Tendon_Section_Data_Form = 696

    Tendon_Sections = 697

    Tendon_Tension_Compression_Limits = 786

    ''' <summary>
    ''' The name is used as it stands. Any help lookup or string parse must spell it exactly
    ''' this way, because Enum.Parse matches the declared name.
    ''' </summary>
    Tension_Compression_Asssign_Form = 920

    Thermal_Properties_Form = 762

    ''' <summary>
    ''' 236 falls among the Draw values by number, between Draw_Frame_Cable_Tendon at 235 and
    ''' Draw_Mode at 237.
    ''' </summary>
    Time_Dependent_Properties_for_Concrete_Tendons_Form = 236

    Time_Dependent_Properties_Form = 78

    Time_History_Cosine_Function_Definition_Form = 700

    Time_History_Function_from_File = 701

    Time_History_Load_Functions_Form = 702

    Time_History_Ramp_Function_Definition_Form = 703

    Time_History_Sawtooth_Function_Definition_Form = 704

    Time_History_Sine_Function_Definition_Form = 705

    Time_History_Triangular_Function_Definition_Form = 706

    Time_History_Type_Functions = 707

    Time_History_User_Function_Definition_Form = 708

    Time_History_User_Periodic_Function = 709

    Time_Integration_Parameters_Form = 710

    Trim_Extend_Frames = 711

    Undo_and_Redo = 712

    User_Power_Spectral_Density_Function = 714

    User_Spectrum_Response_Spectrum_Function_Definition_Form = 715

    User_Steady_State_Function = 716

    Vehicle_Class_Data_Form = 718

    ''' <summary>
    ''' 312 sits among the General and Generalized topics by value, while Vehicle_Class_Data_Form
    ''' two lines up is 718.
    ''' </summary>
    Vehicle_Data_Form = 312

    Vertical = 722

    Video_Compression_Form = 800

    View_Invert_View = 723

    Virtual_Work_Diagram_Form = 724

    Von_Mises_Stress = 726

    Wave_Characteristics_Form = 727

    Wave_Load_Pattern_Form = 728

    Wave_Wind_Load_Pattern_Form = 729

    ''' <summary>
    ''' 730 is far from About_SAP at 3. Names on the same subject do not imply nearby numbers.
    ''' </summary>
    Welcome_to_SAP = 730

    Weld_Constraint_Form = 731

    Wind_Load_Pattern_Form = 732

    Windows = 733

    ''' <summary>
    ''' Values 800 to 805 are spread across Video_Compression_Form, Report_Setup, Edit_Format_File,
    ''' Set_Current_Table_Name_Source, this member and Auto_Regenerate_Hinges_After_Import.
    ''' </summary>
    Write_Default_Table_Names_to_XML = 804

    ''' <summary>
    ''' Zoom_Feature closes the alphabetical part of the list but is valued 734. The largest value
    ''' before the appended block is Tendon_Layout_Data_Form_Precast_Box at 1852, and the block
    ''' below continues from that number.
    ''' </summary>
    Zoom_Feature = 734

    ' Topics of the dialogs in 017 that have no number in the list above; numbered after the last.
    Analysis_ModelAssign_AssignAreaJointTemperatures = 1853
    ''' <summary>
    ''' From 1853 to 1987 each line is one greater than the line before, so the block's 135 members
    ''' form an unbroken range, and the next unused value after it is 1988. This is the only part of
    ''' the enum where declaration order equals value order.
    ''' </summary>
    Analysis_ModelAssign_AssignAreaMaterialOverrides = 1854
    Analysis_ModelAssign_AssignAreaReverseLocal3Axis = 1855
    Analysis_ModelAssign_AssignAreaSection = 1856
    ''' <summary>
    ''' 1857 differs from Area_Local_Axes at 54 and from AssignAreaLocalAxes at 1859. Each name that
    ''' refers to area local axes points to its own page.
    ''' </summary>
    AreaLocalCoordinateSystems = 1857
    Area_AutoMesh_Area = 1858
    AssignAreaLocalAxes = 1859
    AssignAreaMass = 1860
    AssignCableMass_htm = 1861
    AssignCableMaterialOverwrites_htm = 1862
    AssignCableMaterialTemperatures_htm = 1863
    AssignFrameAutomaticMesh = 1864
    AssignFrameHingeOverwrites = 1865
    AssignFrameInsertionPoint = 1866
    AssignFrameLoadsTransferLoadOptionDialogBox = 1867
    AssignFrameRating = 1868
    AssignFrameReinforcingRatios = 1869
    ''' <summary>
    ''' 1870 differs from Joint_Restraints at 360. A topic in this block can cover the same subject
    ''' as one above under a different number.
    ''' </summary>
    AssignJointRestraints = 1870
    AssignLinkFrequencyDependentProps = 1871
    AssignLoadsSurfacePressureArea = 1872
    AssignLoads_Temperature = 1873
    AssignShellReinforcingRatios = 1874
    AssignSolidAutoMesh = 1875
    AssignSolidEdgeConstraints = 1876
    Assign_Cable_Output_Stations = 1877
    ''' <summary>
    ''' Assign_Cable_Properties at 1878 and Cable_Properties at 268 differ only by the Assign_
    ''' prefix but open different pages.
    ''' </summary>
    Assign_Cable_Properties = 1878
    Assign_Cable_Property_Modifiers = 1879
    Assign_Cable_Reverse_Connectivity = 1880
    Assign_Joint_Local_Axes = 1881
    Assign_Joint_Merge_Numbers_dxh = 1882
    Assign_Structure_Groups = 1883
    cAreaTemperatureLoadData = 1884
    cmdHelpDisplaLoadAssTendonObj = 1885
    Contour_Display_of_Soil_Pressure_Data = 1886
    CS2T_AssignLoads_Gravity_Cable = 1887
    CS2T_AssignLoads_Strain_Cable = 1888
    CS2T_AssignLoads_Temp_Cable = 1889
    DA300006 = 1890
    DefineAreaEdgeReleases = 1891
    defineFrameSectionTendonBridgeSectionsSuperTBeamLayoutOfTendons = 1892
    DefineSectionsFrameSectionWaveOverwrites = 1893
    Definingsolidtemperatureloadpatterns = 1894
    DHASSIGN_Local_Axes_Solids_1 = 1895
    DisplayAreaMiscAssignAreaElements = 1896
    DisplayForcesStresses = 1897
    DisplayLoadAssignsAreaObjects = 1898
    DisplayLoadAssignsByLoadPatternAllObjects = 1899
    DisplayLoadAssignsCableElements = 1900
    DisplayLoadAssignsCableObjects = 1901
    DisplayLoadAssignsSolidObjects = 1902
    ''' <summary>
    ''' 1903 is separate from Display_Member_Rating_Results_Form at 926, although both names refer
    ''' to member rating results.
    ''' </summary>
    DisplayMemberRatingResult = 1903
    DisplayMenuDisplayAsolidStresses = 1904
    DisplayMiscAssignmentsSolidObjects = 1905
    DisplayMiscAssignmentsTendonObjects = 1906
    DisplayMiscAssignsCableElementsDlg = 1907
    DisplayMiscAssignsLinkElements = 1908
    DisplayMiscellaneousAssignmentsCableElements = 1909
    DisplayMiscellaneousAssignsAreaObjects = 1910
    DisplayMiscellaneousAssignsSolidElements = 1911
    DisplayMiscellaneousAssignsTendonElements = 1912
    DisplayPlaneStresses = 1913
    DisplaySolidStresses = 1914
    DisplayVirtualWorkDiagram = 1915
    Display_Load_Assigns_Joint_Elements = 1916
    Display_Load_Assigns_Link_Elements = 1917
    DivideAreas = 1918
    DivideSolids = 1919
    DMLinkPropMod = 1920
    eAssignJointSpringsCoupled = 1921
    EditPointAddGridLine = 1922
    Forms___Update_Link_Loads = 1923
    Form_AssignLoadCableTargetForce = 1924
    Form_Assign_Load_Area_Wind_Pressure_Coefficient = 1925
    FrameDeformationLoad = 1926
    FrameLocalCoordinateSystems = 1927
    Frame_Assignment___Fireproofing = 1928
    frmAssignObjectSurface = 1929
    hcAssignFrameEndLengthOffsets = 1930
    hcAssignFrameEndSkews = 1931
    HID_DIALOG_DISPLAY_OPTIONS_DISPLAY_OPTIONS = 1932
    HID_spa_set_jointeditpa = 1933
    hlpEditPointMerge = 1934
    hlpEditWebMultiSeg = 1935
    hlpFormDefFrameSecTendonLayoutData = 1936
    hlpIconAssignFrameDistributedLoads = 1937
    hlpIconAssignFrameGravityLoads = 1938
    HS_Area_Frame_Stiffness_Modifiers = 1939
    htAssignFrameLoadsTargetForce = 1940
    htpAssignFramePropertyModifiers = 1941
    htstdASSIGNAREALOAD_P = 1942
    htstdASSIGNAREALOAD_PP = 1943
    htstdASSIGNLINKS = 1944
    htwhtAssignFramePDeltaForces = 1945
    htxUserInterfaceSAP2000BasefDisplayLoadAssignsFrameObjectsForm = 1946
    h_Assign_Solid_Prop_SAP = 1947
    h_Assign_Solid_Temperature_SAP = 1948
    IAssign_AssignLoads_TendonStrain = 1949
    IAssign_AssignLoads_Tendon_Gravity = 1950
    ibm_dialogbox_display_load_assigns_frame_elements = 1951
    JointLocalCoordinateSystems = 1952
    kDisplayJointReactions = 1953
    LinkLocalCoordinateSystems = 1954
    Link_AssignLinkLocalAxes = 1955
    Link_Support_Gravity_Load_Assignments = 1956
    LoadAssignTendonDeformation = 1957
    LocalCoordinateSystemsLink = 1958
    Menu_Assign_Joint_Display_Miscellaneous = 1959
    pgrReference_Menu_Assign_Joint_Load_Masses = 1960
    pt_assign_area_joint_offset_overwrites_by_points = 1961
    RS_Display_Deformed_Shape = 1962
    saphelp_assignimpl_loadi_deformation_cable = 1963
    saphelp_assignimpl_loads_area_uniform_shell = 1964
    saphelp_assignimpl_loads_area_uniform_to_frames = 1965
    saphelp_assignimpl_load_distributed_cable = 1966
    SelectAssignmentJointSupport = 1967
    SelectByConstraints = 1968
    SelectByGroups = 1969
    ''' <summary>
    ''' VB identifiers ignore case, so a member spelled SelectByLabels could not be declared beside
    ''' this one. Enum.Parse is case-sensitive by default, so the string must be spelled
    ''' Selectbylabels.
    ''' </summary>
    Selectbylabels = 1970
    SelectByPropertiesArea = 1971
    SelectByPropertiesCable = 1972
    SelectByPropertiesFrameSection = 1973
    SelectByPropertiesLink = 1974
    SelectByPropertiesMaterial = 1975
    SelectByPropertiesSolid = 1976
    SelectByPropertiesTendon = 1977
    SelectLinesParallelToCoordinateAxes = 1978
    Set2DView = 1979
    Set3DView = 1980
    SetLimits = 1981
    ShowMiscellaneousAssignsFrameElements = 1982
    SolidLocalCoordinateSystems = 1983
    TFTemperature = 1984
    tpAssignLoadsJointGroundDisplacements = 1985
    WS_DisplayMiscAssignsLinkObjects = 1986
    ''' <summary>
    ''' The name starts with an underscore, which VB allows because letters follow it. Enum.Parse
    ''' must include the leading underscore and the double underscore in the middle. At 1987, this
    ''' is the last member of the unbroken range that began at 1853.
    ''' </summary>
    _displayloadassigns__tendonelements = 1987
End Enum
