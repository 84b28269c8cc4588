''' <summary>
''' Holds English interface texts as Public String fields of one module, so any code in the project
''' can read them by bare name without qualifying the module. They are fields, not constants, so
''' code elsewhere can assign a new value to any of them at run time, and because module members are
''' shared, each new value is what every later reader sees. Names follow a prefix-plus-number
''' scheme: txtCom holds general words, and each txtF prefix gathers the texts of one dialog or menu
''' area, with related texts in ascending suffix ranges. Every initializer is a plain literal that
''' refers to no other field, so declaration order creates no dependency between values.
''' </summary>
Public Module M15

    ''' <summary>
    ''' General words shared across the interface, starting with button captions. Some of these
    ''' words also exist as separate fields further down, for example "Yes" and "No" here and again
    ''' as txtF01T043 and txtF01T042. Each field is independent, so assigning a new value to
    ''' txtComT017 leaves txtF01T043 holding "Yes" until it is assigned too.
    ''' </summary>
    Public txtComT001 As String = "Save"
    Public txtComT002 As String = "Close"
    Public txtComT003 As String = "Expand Data Area"
    Public txtComT004 As String = "Expand Buttons, CheckBoxes, etc"
    Public txtComT010 As String = "OK"
    Public txtComT011 As String = "Cancel"
    Public txtComT012 As String = "Print"
    Public txtComT013 As String = "Upload"
    Public txtComT014 As String = "Rename"
    Public txtComT015 As String = "Delete"
    Public txtComT016 As String = "Sort"
    Public txtComT017 As String = "Yes"
    Public txtComT018 As String = "No"
    ''' <summary>
    ''' Participant nouns follow a fixed offset. The singular is at 021 to 023, the form with an
    ''' article is five higher, and the plural is ten higher, always in the order Rider, Pair, Team.
    ''' For example, txtComT022 holds "Pair", txtComT027 holds "a Pair" and txtComT032 holds
    ''' "Pairs". txtComT029 "Trainer" sits in the gap and belongs to no triple.
    ''' </summary>
    Public txtComT021 As String = "Rider"
    Public txtComT022 As String = "Pair"
    Public txtComT023 As String = "Team"
    Public txtComT026 As String = "a Rider"
    Public txtComT027 As String = "a Pair"
    Public txtComT028 As String = "a Team"
    Public txtComT029 As String = "Trainer"
    Public txtComT031 As String = "Riders"
    Public txtComT032 As String = "Pairs"
    Public txtComT033 As String = "Teams"
    ''' <summary>
    ''' Three separate words, kept in the order Version, Release, Build at suffixes 041 to 043.
    ''' </summary>
    Public txtComT041 As String = "Version"
    Public txtComT042 As String = "Release"
    Public txtComT043 As String = "Build"
    ''' <summary>
    ''' Unlike its neighbours, this value is all lowercase. The field stores the text exactly as
    ''' written, and nothing in this module changes its case.
    ''' </summary>
    Public txtComT051 As String = "points"
    Public txtComT052 As String = "Clear"

    ''' <summary>
    ''' Number words run from "One" at 101 to "Ten" at 110, so the suffix minus 100 gives the number
    ''' spelled out. For example, txtComT107 gives 107 - 100 = 7, which is "Seven". The ten fields
    ''' are independent strings, and no array or lookup is built from them here.
    ''' </summary>
    Public txtComT101 As String = "One"
    Public txtComT102 As String = "Two"
    Public txtComT103 As String = "Three"
    Public txtComT104 As String = "Four"
    Public txtComT105 As String = "Five"
    Public txtComT106 As String = "Six"
    Public txtComT107 As String = "Seven"
    Public txtComT108 As String = "Eight"
    Public txtComT109 As String = "Nine"
    Public txtComT110 As String = "Ten"

    ''' <summary>
    ''' Session and final labels. For the numbered sessions, the suffix minus 200 gives the session
    ''' number, so txtComT203 is "Session 3". The forms with "The" are declared next to their plain
    ''' forms, not in suffix order: 205 pairs with 214, 206 with 210, 209 with 211, 207 with 212 and
    ''' 208 with 213. Because each field is reached by name, the order in which they are declared
    ''' changes nothing.
    ''' </summary>
    Public txtComT200 As String = "Session"
    Public txtComT201 As String = "Session 1"
    Public txtComT202 As String = "Session 2"
    Public txtComT203 As String = "Session 3"
    Public txtComT204 As String = "Session 4"
    Public txtComT205 As String = "Semi-Final"
    Public txtComT214 As String = "The Semi-Final"
    Public txtComT206 As String = "Final"
    Public txtComT209 As String = "Finals"
    Public txtComT210 As String = "The Final"
    Public txtComT211 As String = "The Finals"
    Public txtComT207 As String = "1st. Final"
    Public txtComT212 As String = "The 1st. Final"
    Public txtComT208 As String = "2nd. Final"
    Public txtComT213 As String = "The 2nd. Final"
    ''' <summary>
    ''' "Heat" belongs to the general group, even though it is declared after the session labels and
    ''' its number, 112, falls in the 100 range.
    ''' </summary>
    Public txtComT112 As String = "Heat"

    ''' <summary>
    ''' The main window's texts. Suffix 000 is the window heading, 100 to 108 are top-level menu
    ''' titles, and 201 to 242 are the items under them. The items are in suffix order but do not
    ''' follow the menu-title order one for one.
    ''' </summary>
    Public txtF00T000 As String = "Professional Software for Mounted Games"
    Public txtF00T100 As String = "File"
    Public txtF00T101 As String = "Competition"
    Public txtF00T102 As String = "Races"
    Public txtF00T104 As String = "The Draw"
    Public txtF00T105 As String = "Score Sheets"
    Public txtF00T106 As String = "Additional Documents"
    Public txtF00T107 As String = "Currently Open Competitions"
    Public txtF00T108 As String = "Help"
    Public txtF00T201 As String = "Create New Competition"
    Public txtF00T202 As String = "Open Competition"
    Public txtF00T203 As String = "Close Competition"
    Public txtF00T204 As String = "Delete Files"
    Public txtF00T205 As String = "Configure Races"
    Public txtF00T206 As String = "Configure Colours"
    Public txtF00T207 As String = "Start-up Parameters"
    Public txtF00T208 As String = "Show Printed Documents"
    Public txtF00T209 As String = "Configure Print Languages"
    Public txtF00T210 As String = "Backup"
    Public txtF00T211 As String = "Restore"
    Public txtF00T219 As String = "Exit"
    ''' <summary>
    ''' Race-type names. The same four words also appear as txtF02T131 to 134 and txtF44T152 to 155,
    ''' but in a different order: here "Custom" is the third entry (222) and "Pony Club" the fourth
    ''' (223), while in both other groups "Pony Club" comes third and "Custom" fourth. Code that
    ''' pairs these groups by position would therefore mismatch the last two entries.
    ''' </summary>
    Public txtF00T220 As String = "International"
    Public txtF00T221 As String = "Domestic"
    Public txtF00T222 As String = "Custom"
    Public txtF00T223 As String = "Pony Club"
    Public txtF00T224 As String = "Predefined HatColour Sequence"
    Public txtF00T225 As String = "Predefined Colours"
    Public txtF00T226 As String = "All Competitions"
    Public txtF00T227 As String = "This Competition Only"
    Public txtF00T228 As String = "Create New Print Language"
    Public txtF00T229 As String = "Export this Competition"
    Public txtF00T230 As String = "Import a Competition"
    Public txtF00T231 As String = "Equipment Arena Party"
    Public txtF00T232 As String = "Assistant Referees"
    Public txtF00T233 As String = "Paddock/Stable signs"
    Public txtF00T234 As String = "View Documentation (Microsoft Word)"
    Public txtF00T235 As String = "View Documentation (PDF)"
    Public txtF00T236 As String = "View Presentation (PDF)"
    Public txtF00T237 As String = "About SyveVel"
    Public txtF00T238 As String = "User Documentation"
    Public txtF00T239 As String = "Installation"
    Public txtF00T240 As String = "Licence"
    Public txtF00T241 As String = "dotNET Framework"
    Public txtF00T242 As String = "Read Me"

    ''' <summary>
    ''' Message shown after competitions are closed. It has a heading (520), two alternative first
    ''' lines (521 for the active competition, 522 for the last one), a lead-in ending in four dots
    ''' (523), and options 524 to 527. Each option begins with "- ", so the dash is part of the
    ''' stored value and is not added anywhere in this module.
    ''' </summary>
    Public txtF00T520 As String = "Welcome to SyveVel"
    Public txtF00T521 As String = "You have closed the active competition."
    Public txtF00T522 As String = "You have closed the last opend competition."
    Public txtF00T523 As String = "You may now...."
    Public txtF00T524 As String = "- Choose an already opened Competition from the Menu 'Currently Open Competition'"
    Public txtF00T525 As String = "- Start a new Competition with 'File - Create New Competition'....."
    Public txtF00T526 As String = "- Open a previously saved competition with 'File - Open Competition'."
    Public txtF00T527 As String = "- Exit SyveVel"

    ''' <summary>
    ''' Single-instance message, made of a title (510) and three separate sentences (511 to 513),
    ''' each in its own field.
    ''' </summary>
    Public txtF00T510 As String = "Multiple instances of SyveVel."
    Public txtF00T511 As String = "SyveVel is already running."
    Public txtF00T512 As String = "Only one instance of SyveVel can run at the same time."
    Public txtF00T513 As String = "Press OK and switch to the existing instance."


    ''' <summary>
    ''' Texts for the competition's basic settings: name and dates, competition type, number of
    ''' sessions, semi-finals and type of finals. The session choices 032 to 035 map as suffix minus
    ''' 31 = number of sessions, so txtF01T034 gives 34 - 31 = 3, which is "3 sessions".
    ''' </summary>
    Public txtF01T011 As String = "Competition"
    Public txtF01T012 As String = "Name"
    Public txtF01T013 As String = "Location"
    Public txtF01T014 As String = "Date / Weekend"
    Public txtF01T015 As String = "One day Competition"
    Public txtF01T016 As String = "Start date:"
    Public txtF01T017 As String = "End date:"

    Public txtF01T021 As String = "Type of Competition"
    Public txtF01T022 As String = "Individual"
    Public txtF01T023 As String = "Pair"
    Public txtF01T024 As String = "Team"

    Public txtF01T031 As String = "No of Sessions"
    Public txtF01T032 As String = "1 session"
    Public txtF01T033 As String = "2 sessions"
    Public txtF01T034 As String = "3 sessions"
    Public txtF01T035 As String = "4 sessions"
    ''' <summary>
    ''' These answer fields are declared No (042) before Yes (043), which is the reverse of
    ''' txtComT017 "Yes" and txtComT018 "No". They are separate fields and may be assigned
    ''' separately.
    ''' </summary>
    Public txtF01T041 As String = "Semi-Finals"
    Public txtF01T042 As String = "No"
    Public txtF01T043 As String = "Yes"

    Public txtF01T051 As String = "Type of Finals"
    Public txtF01T052 As String = "None"
    Public txtF01T053 As String = "One"
    Public txtF01T054 As String = "Double"

    Public txtF01T061 As String = "Use Multilanguage Printouts"

    ''' <summary>
    ''' Warning about a long competition name, built from separate sentences. 302 says the font will
    ''' shrink, 303 says the minimum size has already been reached, and 309 points to the info
    ''' button. Because each sentence is its own field, rewording one leaves the rest unchanged.
    ''' </summary>
    Public txtF01T301 As String = "The overall length of the competition name is about to be too long to be printed on paper in portrait mode."
    Public txtF01T302 As String = "The font size will be automatically reduced to fit the paper size."
    Public txtF01T303 As String = "The font size has already been reduced to its minimum."
    Public txtF01T309 As String = "Press the Info button to the right for more info."


    ''' <summary>
    ''' Texts for the race-list area: the saved-list store, race counts per stage, race types, print
    ''' and upload actions, tie-break choice, swapping and reversing.
    ''' </summary>
    Public txtF02T100 As String = "Races"

    Public txtF02T110 As String = "The Race List Store"
    Public txtF02T111 As String = "Choose a previously saved Race List"

    Public txtF02T120 As String = "No. of Races"
    Public txtF02T121 As String = "Sessions:"
    Public txtF02T122 As String = "Semifinal:"
    Public txtF02T123 As String = "Finals:"
    Public txtF02T124 As String = "Specify individualy"

    Public txtF02T130 As String = "Race Types"
    Public txtF02T131 As String = "International"
    Public txtF02T132 As String = "Domestic"
    Public txtF02T133 As String = "Pony Club"
    Public txtF02T134 As String = "Custom"

    Public txtF02T140 As String = "Print RaceList"
    Public txtF02T141 As String = "Print Equipment"
    Public txtF02T142 As String = "Upload RaceList"
    Public txtF02T143 As String = "Erase All Races"

    ''' <summary>
    ''' "None" here is a separate field from txtF01T052, txtF01T144 and txtF44T162, which hold the
    ''' same word.
    ''' </summary>
    Public txtF02T150 As String = "TB Races"
    Public txtF02T151 As String = "None"

    Public txtF02T160 As String = "Race Swaping"
    Public txtF02T161 As String = "Swap Races"
    Public txtF02T162 As String = "Swap"
    Public txtF02T163 As String = "Reverse Order"
    Public txtF02T164 As String = "Reverse"

    Public txtF02T301 As String = "Specify race information individually per session"

    Public txtF02T401 As String = "Tie-Break Race"

    ''' <summary>
    ''' Tie-break labels. 370 and 371 are the singular and plural forms, and 372 to 375 are stage
    ''' labels. Every one of them ends with a colon that is part of the value. txtF02T373 holds the
    ''' same text as txtF02T121 and txtF44T127, but it is a separate field.
    ''' </summary>
    Public txtF02T370 As String = "Tie-Break Race:"
    Public txtF02T371 As String = "Tie-Break Races:"
    Public txtF02T372 As String = "Sessions (and SF):"
    Public txtF02T373 As String = "Sessions:"
    Public txtF02T374 As String = "Semi-Finals:"
    Public txtF02T375 As String = "Finals:"

    ''' <summary>
    ''' Tie-break options. The suffix minus 700 equals the number of tie-break races the text
    ''' describes: txtF02T702 gives 702 - 700 = 2, which is "2 TB races", and 700 describes none.
    ''' txtF02T704 breaks this pattern and is a separate hint text.
    ''' </summary>
    Public txtF02T700 As String = "No TB Race used (Should be used in combination with Count Back)"
    Public txtF02T701 As String = "1 TB race (Used for Sessions, Semi Finals and Finals)"
    Public txtF02T702 As String = "2 TB races (Separate TB Race for Finals)"
    Public txtF02T703 As String = "3 TB races (Separate TB Races for Sessions, Semi Finals and Finals)"
    Public txtF02T704 As String = "Check this race and it will be reserved for the A-final"


    ''' <summary>
    ''' Participant-area texts. In the action groups 30x, 31x, 32x, 33x and 34x, the last digit
    ''' picks the participant kind in the same order as txtComT021 to 023: 1 for Rider, 2 for Pair,
    ''' 3 for Team. For example, txtF03T312 is "Delete displayed Pair" and txtF03T343 is "Read Teams
    ''' from a List".
    ''' </summary>
    Public txtF03T100 As String = "Teams/Pairs/Riders"

    Public txtF03T200 As String = "Read Registration Forms"
    Public txtF03T201 As String = "Delete All"
    Public txtF03T202 As String = "Print Short list"
    Public txtF03T203 As String = "Print Detailed list"
    Public txtF03T204 As String = "Print Parents/Guardians"
    Public txtF03T205 As String = "Print Additional Info"

    Public txtF03T301 As String = "Add 1 extra Rider manually"
    Public txtF03T302 As String = "Add 1 extra Pair manually"
    Public txtF03T303 As String = "Add 1 extra Team manually"
    Public txtF03T311 As String = "Delete displayed Rider"
    Public txtF03T312 As String = "Delete displayed Pair"
    Public txtF03T313 As String = "Delete displayed Team"
    Public txtF03T321 As String = "Sort all by Rider name"
    Public txtF03T322 As String = "Sort all by Pair name"
    Public txtF03T323 As String = "Sort all by Team name"
    ''' <summary>
    ''' The five trailing dots in these three labels are part of the stored value.
    ''' </summary>
    Public txtF03T331 As String = "Total number of Riders....."
    Public txtF03T332 As String = "Total number of Pairs....."
    Public txtF03T333 As String = "Total number of Teams....."
    Public txtF03T341 As String = "Read Riders from a List"
    Public txtF03T342 As String = "Read Pairs from a List"
    Public txtF03T343 As String = "Read Teams from a List"

    ''' <summary>
    ''' Form labels. 401 to 407 are section headings, 411 to 415 are per-person field labels, and
    ''' 421 to 424 are the parent or guardian and extra-info labels. txtF03T407 keeps its colon in
    ''' the value, while the others have none.
    ''' </summary>
    Public txtF03T401 As String = "Riding Colour"
    Public txtF03T402 As String = "Trainer"
    Public txtF03T403 As String = "Riders"
    Public txtF03T404 As String = "Parents"
    Public txtF03T405 As String = "Guardians"
    Public txtF03T406 As String = "Additional"
    Public txtF03T407 As String = "Info:"

    Public txtF03T411 As String = "Name"
    Public txtF03T412 As String = "Age"
    Public txtF03T413 As String = "Pony"
    Public txtF03T414 As String = "Phone"
    Public txtF03T415 As String = "Email"
    Public txtF03T421 As String = "Parent/Guardians Name"
    Public txtF03T422 As String = "Parent/Guardians Phone"
    Public txtF03T423 As String = "Parent/Guardians Email"
    Public txtF03T424 As String = "Additional Info"

    Public txtF03T500 As String = "Registration Forms was found and prosessed."


    ''' <summary>
    ''' Draw-area texts: draw quality, draw mode, heat and line counts, the saved-draw store,
    ''' progress and actions. txtF04T113 "million" and txtF04T300 "of" are single lowercase words,
    ''' and none of the fields here forms a full count message on its own.
    ''' </summary>
    Public txtF04T100 As String = "The Draw"

    Public txtF04T110 As String = "Draw Quality"
    Public txtF04T111 As String = "Fast"
    Public txtF04T112 As String = "Extensive"
    Public txtF04T113 As String = "million"

    Public txtF04T120 As String = "Draw Mode"
    Public txtF04T121 As String = "Normal Draw"
    Public txtF04T122 As String = "Seeding"
    Public txtF04T123 As String = "IMGA Draw"

    Public txtF04T130 As String = "No. Of"
    Public txtF04T131 As String = "heats:"
    Public txtF04T132 As String = "lines:"

    Public txtF04T140 As String = "The Draw Store"
    Public txtF04T141 As String = "Choose a previously saved Draw"

    Public txtF04T150 As String = "Draw Progress...."

    Public txtF04T200 As String = "Draw Sessions"
    Public txtF04T201 As String = "Mix 1st. Session"
    Public txtF04T202 As String = "Draw Numbers"
    Public txtF04T203 As String = "Cancel Draw"
    Public txtF04T204 As String = "Analyse Draw"
    Public txtF04T205 As String = "Delete all Info"
    Public txtF04T206 As String = "Rearrange 1st liners"
    Public txtF04T207 As String = "Print Analysis"
    Public txtF04T208 As String = "Allocate Names"
    Public txtF04T209 As String = "Print Draw"
    Public txtF04T210 As String = "Upload Draw"

    Public txtF04T300 As String = "of"
    Public txtF04T301 As String = "Draws processed"
    ''' <summary>
    ''' These counts use a different digit pattern from the participant area: here the last digit 0,
    ''' 1, 2 means Riders, Pairs, Teams. So txtF04T311 is "No. of Pairs:", whereas the Pair entries
    ''' in the txtF03 groups end in 2.
    ''' </summary>
    Public txtF04T310 As String = "No. of Riders:"
    Public txtF04T311 As String = "No. of Pairs:"
    Public txtF04T312 As String = "No. of Teams:"
    Public txtF04T313 As String = "Lines per Heat:"

    Public txtF04T500 As String = "The Draw has finished Sucessfully."

    ''' <summary>
    ''' Score-sheet texts. 141 to 143 and 161 to 163 hold the same three words, "All", "SF only" and
    ''' "Finals", but they are six separate fields, so changing one set does not change the other.
    ''' </summary>
    Public txtF05T100 As String = "Score Sheets"
    Public txtF05T110 As String = "No. of lines"
    Public txtF05T120 As String = "Semi-Final Population Method"
    Public txtF05T121 As String = "Seeding"
    Public txtF05T122 As String = "Draw"
    Public txtF05T130 As String = "Print and Upload preliminary results"
    Public txtF05T131 As String = "Upload preliminary results"
    Public txtF05T140 As String = "Print empty Score Sheets"
    Public txtF05T141 As String = "All"
    Public txtF05T142 As String = "SF only"
    Public txtF05T143 As String = "Finals"
    Public txtF05T150 As String = "Print all race results"
    Public txtF05T151 As String = "PDF"
    Public txtF05T152 As String = "Excel"
    Public txtF05T160 As String = "Print Additional Heat info"
    Public txtF05T161 As String = "All"
    Public txtF05T162 As String = "SF only"
    Public txtF05T163 As String = "Finals"
    ''' <summary>
    ''' 200 to 206 are action captions and 250 to 256 are option captions. Each is a plain label
    ''' with no state or default value attached in this module.
    ''' </summary>
    Public txtF05T200 As String = "Close Heat"
    Public txtF05T201 As String = "Delete All Info and Reset for ALL Sessions"
    Public txtF05T202 As String = "Upload All Races"
    Public txtF05T203 As String = "Sort Heat"
    Public txtF05T204 As String = "Score Sheet Corrections"
    Public txtF05T205 As String = "Writer's Help"
    Public txtF05T206 As String = "Config Hat Colours"
    Public txtF05T250 As String = "Penalty Points"
    Public txtF05T251 As String = "Tutorial Mode"
    Public txtF05T252 As String = "Count Back"
    Public txtF05T253 As String = "AutoSave"
    Public txtF05T254 As String = "Auto Upload"
    Public txtF05T255 As String = "Always CF"
    Public txtF05T256 As String = "Position Mode"

    Public txtF05T270 As String = "The Finals (and Semi-Finals if used) must be specified before the Score Sheets can be displayed."
    Public txtF05T301 As String = "Totals"
    Public txtF05T302 As String = "Carried Forward"
    Public txtF05T303 As String = "Grand Totals"
    Public txtF05T304 As String = "Position"
    ''' <summary>
    ''' Four heat-state labels, in the order not opened, open, closed, and closed-and-sorted at 311
    ''' to 314. This module only provides the words; it holds nothing that decides which state
    ''' applies.
    ''' </summary>
    Public txtF05T311 As String = "Not Opened Yet"
    Public txtF05T312 As String = "Open"
    Public txtF05T313 As String = "Closed"
    Public txtF05T314 As String = "Closed - Sorted"
    Public txtF05T320 As String = "View Preliminary Results (F5)"
    Public txtF05T321 As String = "Close Race"
    Public txtF05T322 As String = "Close All Races"
    Public txtF05T330 As String = "AutoSave is OFF"
    Public txtF05T335 As String = "Fill Race"
    ''' <summary>
    ''' For the name choices, the last digit 0, 1, 2 means Rider, Pair, Team. The other identifiers
    ''' follow at 343 to 345.
    ''' </summary>
    Public txtF05T336 As String = "Fill Heat"
    Public txtF05T340 As String = "Rider Names"
    Public txtF05T341 As String = "Pair Names"
    Public txtF05T342 As String = "Team Names"
    Public txtF05T343 As String = "Riding Colour"
    Public txtF05T344 As String = "Hat Colour"
    Public txtF05T345 As String = "Custom ID's"

    ''' <summary>
    ''' Explanation shown before score sheets can open: a title (500), sentences 501 to 503, and two
    ''' alternative closing prompts. 504 names a finals-only button and 505 names a button for
    ''' semi-finals and finals. Both exist as separate fields, and nothing here chooses between
    ''' them.
    ''' </summary>
    Public txtF05T500 As String = "Specifying the Finals"
    Public txtF05T501 As String = "Before the Score Sheets can be displayed you must specify the number of Finals and the number of Lines in each Final."
    Public txtF05T502 As String = "You will be able to choose the number of heats and lines."
    Public txtF05T503 As String = "If Semi-Finals are used, the same must be specified for them."
    Public txtF05T504 As String = "Please press the button marked 'Configure the Finals' to proceed."
    Public txtF05T505 As String = "Please press the button marked 'Configure the Semi-Finals and Finals' to proceed."
    ''' <summary>
    ''' Confirmation prompt: a title followed by two button instructions, one for OK and one for
    ''' Cancel.
    ''' </summary>
    Public txtF05T510 As String = "Confirm your choices"
    Public txtF05T511 As String = "Press OK to confirm and Save your choices."
    Public txtF05T512 As String = "Press CANCEL to revert and adjust your choices."

    ''' <summary>
    ''' txtF06T101 and txtF06T102 hold identical text but are separate fields. 111 to 113 follow the
    ''' Rider/Pony, Pair, Team order by last digit, and each ends in four dots. 141 to 152 are the
    ''' labels for the items that can be included.
    ''' </summary>
    Public txtF06T101 As String = "Paddock/Stable Signs"
    Public txtF06T102 As String = "Paddock/Stable Signs"
    Public txtF06T111 As String = "Print one Name Label for each Pony including...."
    Public txtF06T112 As String = "Print one Name Label for each Pair including...."
    Public txtF06T113 As String = "Print one Name Label for each Team including...."

    Public txtF06T121 As String = "Heading text"
    Public txtF06T122 As String = "Standard"
    Public txtF06T123 As String = "Customized"
    Public txtF06T124 As String = "Additional Text 1"
    Public txtF06T125 As String = "Additional Text 2"
    Public txtF06T126 As String = "Header"
    Public txtF06T127 As String = "Footer"
    Public txtF06T128 As String = "Print Example"
    Public txtF06T129 As String = "Print All"

    Public txtF06T141 As String = "All Ponies"
    Public txtF06T142 As String = "Trainer's Name"
    Public txtF06T143 As String = "All Riders Names"
    Public txtF06T144 As String = "Trainer's Phone"
    Public txtF06T145 As String = "All Riders Phones"
    Public txtF06T146 As String = "Team Name"
    Public txtF06T147 As String = "Riders Name"
    Public txtF06T148 As String = "Riders Phone"
    Public txtF06T149 As String = "Both Ponies"
    Public txtF06T150 As String = "Both Riders Names"
    Public txtF06T151 As String = "Both Riders Phones"
    Public txtF06T152 As String = "Pair Name"

    ''' <summary>
    ''' Each label field (161, 171, 181) is followed by one or two fields holding complete text for
    ''' that section. Their values are ordinary literals like every other field here.
    ''' </summary>
    Public txtF06T161 As String = "Customized Heading Text"
    Public txtF06T162 As String = "Welcome to the Competition"

    Public txtF06T171 As String = "Additional text 1"
    Public txtF06T172 As String = "Host:... 123456789"
    Public txtF06T173 As String = "Vet:.... 123456789"

    Public txtF06T181 As String = "Additional text 2"
    Public txtF06T182 As String = "Please remember to clean out your stable before you leave the showground."

    Public txtF06T801 As String = "Paddock Stable Signs"

    ''' <summary>
    ''' Texts shared by the assistant-referee and equipment-party screens: actions, line modes and
    ''' distribution labels.
    ''' </summary>
    Public txtF07T111 As String = "Delete All"
    Public txtF07T112 As String = "Print Sessions"
    Public txtF07T113 As String = "Print Finals"
    Public txtF07T121 As String = "Basic"
    Public txtF07T122 As String = "Normal"
    Public txtF07T123 As String = "Double"
    Public txtF07T124 As String = "Lines"
    Public txtF07T131 As String = "Extra Lines"
    Public txtF07T141 As String = "Distribution"
    Public txtF07T142 As String = "Sessions"
    Public txtF07T143 As String = "Finals"

    ''' <summary>
    ''' Two parallel blocks that differ by 20 in their suffixes. 302, 311 and 312 cover assistant
    ''' referees, and 322, 331 and 332 cover the equipment party. For example, 311 + 20 = 331, and
    ''' both are the matching explanation paragraph. Changing the wording of one block does not
    ''' affect the other.
    ''' </summary>
    Public txtF07T302 As String = "Assistant Referees"
    Public txtF07T311 As String = "The names displayed below will be those that are selected as Assistant Referees. Initially the names would normally be identical to the draw shifted one or two heat down if possible. You may change them as needed."
    Public txtF07T312 As String = "Semifinals are currently not supported for the Assistant Referees."
    Public txtF07T322 As String = "Equipment Arena Party"
    Public txtF07T331 As String = "The names displayed below will be those that are responsible for attending the equipment during each heat. Initially the names would normally be identical to the draw. You may change them as needed."
    Public txtF07T332 As String = "Semifinals are currently not supported for the Arena Equipment Party."

    ''' <summary>
    ''' Heat-offset choices. The suffix minus 350 equals the offset named in the text: txtF07T357
    ''' gives 357 - 350 = 7, which is "7th. following Heat", and 350 is offset 0, "Same Heat".
    ''' </summary>
    Public txtF07T350 As String = "Same Heat"
    Public txtF07T351 As String = "1st. following Heat"
    Public txtF07T352 As String = "2nd. following Heat"
    Public txtF07T353 As String = "3rd. following Heat"
    Public txtF07T354 As String = "4th. following Heat"
    Public txtF07T355 As String = "5th. following Heat"
    Public txtF07T356 As String = "6th. following Heat"
    Public txtF07T357 As String = "7th. following Heat"
    Public txtF07T358 As String = "8th. following Heat"
    Public txtF07T359 As String = "9th. following Heat"

    Public txtF07T501 As String = "Data from OSS will be used....."

    ''' <summary>
    ''' Caution paragraph made of five separate sentences. txtF20T301 is the only one that ends with
    ''' a trailing space, which is part of its value, so joining 301 and 302 directly gives one
    ''' space between them while the other pairs get none.
    ''' </summary>
    Public txtF20T301 As String = "Most of the changes/updates that can be done on the following screens are validated as much as possible. However, it is still possible to make changes that are not reasonable, logical or even legal. "
    Public txtF20T302 As String = "Unpredictable results or corrupted data may be the outcome of such changes. Some changes may not be reversible."
    Public txtF20T303 As String = "You should therefore use caution when making changes to the Score Sheets."
    Public txtF20T304 As String = "No changes should be done unless authorized by the competition host or the referee."
    Public txtF20T305 As String = "If the competition has not yet begun then it is highly recommended to go back to the Race list, Participant and Draw screens to update your data there. Then recreate the new Online Score Sheets and reprint anything you need."

    ''' <summary>
    ''' Draw-correction texts. 111 to 113 and 121 to 123 use the Rider, Pair, Team last-digit order.
    ''' Among the tools, the tens digit picks the action (2 for add, 3 for delete, 4 for move), and
    ''' the last digit picks the object (1 to 3 for participants, 4 for a line, 5 for a heat). For
    ''' example, txtF21T334 is "Delete a Line".
    ''' </summary>
    Public txtF21T101 As String = "Updating the Draw"
    Public txtF21T111 As String = "Adding, Deleting or Moving Riders in the Online Score Sheets."
    Public txtF21T112 As String = "Adding, Deleting or Moving Pairs in the Online Score Sheets."
    Public txtF21T113 As String = "Adding, Deleting or Moving Teams in the Online Score Sheets."
    Public txtF21T121 As String = "Add a new Rider to the Competition"
    Public txtF21T122 As String = "Add a new Pair to the Competition"
    Public txtF21T123 As String = "Add a new Team to the Competition"

    Public txtF21T311 As String = "This screen is a workbench where you can redefine the draw, heats and lines. You have the following tools to work with:"
    Public txtF21T321 As String = "Add a Rider"
    Public txtF21T322 As String = "Add a Pair"
    Public txtF21T323 As String = "Add a Team"
    Public txtF21T324 As String = "Add a Line"
    Public txtF21T325 As String = "Add a Heat"
    Public txtF21T331 As String = "Delete a Rider"
    Public txtF21T332 As String = "Delete a Pair"
    Public txtF21T333 As String = "Delete a Team"
    Public txtF21T334 As String = "Delete a Line"
    Public txtF21T335 As String = "Delete a Heat"
    Public txtF21T341 As String = "Move a Rider"
    Public txtF21T342 As String = "Move a Pair"
    Public txtF21T343 As String = "Move a Team"

    Public txtF21T351 As String = "When saving or closing your changes will be validated. Some changes are not legal and you will not be able to save. Changes that are not recomended will show a warning, but they may be saved and used."
    Public txtF21T352 As String = "It is the users responsibility to make sure the changes done are reasonable and usable."

    ''' <summary>
    ''' Race-correction texts: view choices at 121 to 123, tools at 321 to 332, and two closing
    ''' notes. 361 and txtF21T352 hold the same sentence but are separate fields.
    ''' </summary>
    Public txtF22T101 As String = "Updating the Races"
    Public txtF22T111 As String = "Adding, Deleting or Changing Races in the Online Score Sheets"
    Public txtF22T121 As String = "How To View"
    Public txtF22T122 As String = "Session View"
    Public txtF22T123 As String = "Heat View"

    Public txtF22T311 As String = "This screen is a workbench where you can redefine the Races. You have the following tools to work with:"
    Public txtF22T321 As String = "Add a Race"
    Public txtF22T322 As String = "Delete a Race"
    Public txtF22T323 As String = "Change a Race"
    Public txtF22T331 As String = "Swap first and last Race in a Heat"
    Public txtF22T332 As String = "Reverse all Races in a Heat"

    Public txtF22T351 As String = "There are currently no validation on the changes done on this screen."
    Public txtF22T361 As String = "It is the users responsibility to make sure the changes done are reasonable and usable."

    ''' <summary>
    ''' Points-correction texts, which follow the same layout as the race-correction group: title,
    ''' subtitle, tool intro, tools and notes.
    ''' </summary>
    Public txtF23T101 As String = "Updating the Points"
    Public txtF23T111 As String = "Updating Race Points and PP in closed Races or Heats"

    Public txtF23T311 As String = "This screen is a workbench where you can update Race Points and Penalty Points in closed races. You have the following tools to work with:"
    Public txtF23T321 As String = "Update the Race Points"
    Public txtF23T322 As String = "Update the Penalty Points"

    Public txtF23T351 As String = "There are currently no validation on the updates done on this screen."
    Public txtF23T361 As String = "It is the users responsibility to make sure the updates done are reasonable and usable."

    ''' <summary>
    ''' Add-participant dialog. 301 to 303 are titles and 311 to 313 are instructions, both
    ''' following the Rider, Pair, Team last-digit order.
    ''' </summary>
    Public txtF24T301 As String = "Adding a Rider"
    Public txtF24T302 As String = "Adding a Pair"
    Public txtF24T303 As String = "Adding a Team"
    Public txtF24T311 As String = "Chose the Rider you want to add from the dropdown list below."
    Public txtF24T312 As String = "Chose the Pair you want to add from the dropdown list below."
    Public txtF24T313 As String = "Chose the Team you want to add from the dropdown list below."

    ''' <summary>
    ''' Validation-result dialog. 501 is the warning headline and 502 the error headline, 51x are
    ''' warning sentences, 52x error sentences, and 53x questions. The 54x lines describe different
    ''' button sets: 541 OK only, 542, 543 and 545 Yes and No, and 544 Yes, No and Cancel. The three
    ''' spaces between sentences in 542 to 545 are stored in the values.
    ''' </summary>
    Public txtF25T501 As String = "The Score Sheet data is not recomended to use."
    Public txtF25T502 As String = "The Score Sheet contains Errors that can not be saved."
    Public txtF25T511 As String = "Se the Warnings listed belove."
    Public txtF25T512 As String = "Consider to correct each one of them before you save."
    Public txtF25T513 As String = "Consider to correct each one of them before you close."
    Public txtF25T521 As String = "Se the errors listed belove."
    Public txtF25T522 As String = "Each one of them needs to be corrected before save is possible."
    Public txtF25T531 As String = "Do you want to save these not recomended data?"
    Public txtF25T532 As String = "Do you want to return and correct theese data?"
    Public txtF25T541 As String = "Press OK to return."
    Public txtF25T542 As String = "Press Yes to Save.   Press No to return."
    Public txtF25T543 As String = "Press Yes to Return.   Press No to Close without saving."
    Public txtF25T544 As String = "Press Yes to Save and Close.   Press No to close without saving.   Press Cancel to return."
    Public txtF25T545 As String = "Press Yes to Return.   Press No to Close."

    ''' <summary>
    ''' Hat-colour sequence texts. 311 and 312 are identical, as are 321 and 322, and each pair is
    ''' followed by its own description (313 and 323).
    ''' </summary>
    Public txtF31T301 As String = "You add or change a Hat Colour by clicking on the colour itself or the colours name."
    Public txtF31T302 As String = "Then the chosen colour will populate the Hat Colour you clicked on in the first place."
    Public txtF31T311 As String = "Configure the predefined Hat Colour Sequence"
    Public txtF31T312 As String = "Configure the predefined Hat Colour Sequence"
    Public txtF31T313 As String = "The colours shown below are those that will be used as the default Hat Colours for the Score Sheets."
    Public txtF31T321 As String = "Configure Hat Colours for this Competition"
    Public txtF31T322 As String = "Configure Hat Colours for this Competition"
    Public txtF31T323 As String = "The colours shown below are those that are currently used as Hat Colours for this competition."

    ''' <summary>
    ''' Texts for the predefined-colour list and the colour picker. 311/312 and 321/322 are
    ''' identical pairs, each with its own explanation sentences.
    ''' </summary>
    Public txtF32T301 As String = "The colours shown below are those you can choose Hat Colours from."
    Public txtF32T311 As String = "Customise Predefined Colours"
    Public txtF32T312 As String = "Customise Predefined Colours"
    Public txtF32T313 As String = "You should add all colours to this screen that you may use as a Hat Colour."
    Public txtF32T314 As String = "You add or change the colours on this screen by clicking in the colour field to the left of the colours name."
    Public txtF32T315 As String = "A colour palette will then be displayed. You can choose from primary colours or design your own."
    Public txtF32T316 As String = "Always give the colours on this screen a good descriptive name and short code."
    Public txtF32T321 As String = "Choose a new Hat Colour"
    Public txtF32T322 As String = "Choose a new Hat Colour"
    Public txtF32T323 As String = "You select a colour by clicking on the colour itself or the colours name."
    Public txtF32T324 As String = "That colour and its name will then populate the Hat Colour that you clicked on in the first place."

    ''' <summary>
    ''' A placeholder name that ends in three dots, followed by a reminder sentence. Both are
    ''' ordinary values that can be reassigned.
    ''' </summary>
    Public txtF32T501 As String = "Colour name..."
    Public txtF32T502 As String = "Remember to give the new Colour a name of your own choice."

    ''' <summary>
    ''' Texts for the screen that puts names on drawn numbers. 201 to 203 follow the Rider, Pair,
    ''' Team last-digit order, and 211 to 213 are the shared closing instructions.
    ''' </summary>
    Public txtF33T101 As String = "Substitute numbers with names"
    Public txtF33T102 As String = "Populate the Draw Numbers with Names."
    Public txtF33T111 As String = "Clear All"

    Public txtF33T201 As String = "Select the correct Rider names from the drop down lists to the right of each drawn number."
    Public txtF33T202 As String = "Select the correct Pair names from the drop down lists to the right of each drawn number."
    Public txtF33T203 As String = "Select the correct Team names from the drop down lists to the right of each drawn number."
    Public txtF33T211 As String = "Press Save when finished and you want to save your chooses."
    Public txtF33T212 As String = "Press Cancel if you do not want to save your chooses."
    Public txtF33T213 As String = "You may return to this screen as many times you want and make changes."

    ''' <summary>
    ''' Texts for the open-competition dialog: the sort choices at 112 to 114 and a confirmation
    ''' question at 121.
    ''' </summary>
    Public txtF41T101 As String = "Open a Competition"
    Public txtF41T111 As String = "Sort on..."
    Public txtF41T112 As String = "Competition Name"
    Public txtF41T113 As String = "Competition Location"
    Public txtF41T114 As String = "Competition Date"
    Public txtF41T121 As String = "Open this Competition?"

    ''' <summary>
    ''' Race and equipment configuration texts. txtF42T161 is a single long instruction, so the
    ''' whole sentence is replaced if this field is reassigned.
    ''' </summary>
    Public txtF42T101 As String = "Race Configuration"
    Public txtF42T111 As String = "Configure Races"
    Public txtF42T151 As String = "Add a new Race to the List"
    Public txtF42T152 As String = "Add the new Race to the List"
    Public txtF42T161 As String = "Press Save if you have made changes to this screen or the Equipment screen and intend to keep theese changes. Otherwise press Close"

    Public txtF42T301 As String = "No. of races:"
    Public txtF42T311 As String = "Delete this Race"
    Public txtF42T312 As String = "Equipment Layout"
    Public txtF42T321 As String = "Races"

    Public txtF43T101 As String = "Equipment Configuration"
    Public txtF43T111 As String = "Configure Equipment"
    Public txtF43T151 As String = "Equipment layout for"
    Public txtF43T152 As String = "1st. Rider"
    Public txtF43T153 As String = "Playing Area"
    Public txtF43T154 As String = "Changeover End"

    ''' <summary>
    ''' Start-up parameter labels. 101 and 102 are identical. 142 to 145 hold the digits "1" to "4"
    ''' as text, with value = suffix - 141, so txtF44T144 gives 144 - 141 = 3. 152 to 155 use the
    ''' Pony Club-then-Custom order, not the order in txtF00T222/223. 181 to 189 are only caption
    ''' texts for connection settings and store no settings themselves.
    ''' </summary>
    Public txtF44T101 As String = "Start-up Parameters"
    Public txtF44T102 As String = "Start-up Parameters"
    Public txtF44T111 As String = "Reset to Default"
    Public txtF44T112 As String = "Save All"
    Public txtF44T116 As String = "No of Lines"
    Public txtF44T117 As String = "Prefered:"
    Public txtF44T118 As String = "Max:"
    Public txtF44T120 As String = "Folder for Printouts"
    Public txtF44T121 As String = "Select Print Folder"
    Public txtF44T126 As String = "No of Races"
    Public txtF44T127 As String = "Sessions:"
    Public txtF44T128 As String = "Finals:"
    Public txtF44T131 As String = "SyveVel Info Center"
    Public txtF44T132 As String = "Your own Country:"
    Public txtF44T141 As String = "No of Sessions"
    Public txtF44T142 As String = "1"
    Public txtF44T143 As String = "2"
    Public txtF44T144 As String = "3"
    Public txtF44T145 As String = "4"
    Public txtF44T151 As String = "Type of Races"
    Public txtF44T152 As String = "International"
    Public txtF44T153 As String = "Domestic"
    Public txtF44T154 As String = "Pony Club"
    Public txtF44T155 As String = "Custom"
    Public txtF44T161 As String = "No of Finales"
    Public txtF44T162 As String = "None"
    Public txtF44T163 As String = "One"
    Public txtF44T164 As String = "Double"
    Public txtF44T166 As String = "Paper Size"
    Public txtF44T167 As String = "A4"
    Public txtF44T168 As String = "US Letter"
    Public txtF44T171 As String = "Type of Competition"
    Public txtF44T172 As String = "Individuals"
    Public txtF44T173 As String = "Pair"
    Public txtF44T174 As String = "Team"
    Public txtF44T176 As String = "Length of Competition"
    Public txtF44T177 As String = "One Day Competition"
    Public txtF44T178 As String = "Two/Three Day Competition"
    Public txtF44T181 As String = "FTP Options"
    Public txtF44T182 As String = "URL:"
    Public txtF44T183 As String = "Site:"
    Public txtF44T184 As String = "Password:"
    Public txtF44T185 As String = "Enable SSL"
    Public txtF44T186 As String = "Use Passive Mode"
    Public txtF44T187 As String = "Use Binary Mode"
    Public txtF44T188 As String = "Keep Alive"
    Public txtF44T189 As String = "Timeout (sec):"
    Public txtF44T201 As String = "Folder for Backup/Restore"
    Public txtF44T202 As String = "Select Backup/Restore Folder"

    ''' <summary>
    ''' Print-language texts. 131 to 137 are printout headings. 511 to 514 form a delete
    ''' confirmation: 513 asks the user to type a word, but no comparison is done in this module.
    ''' The closing quotes in 514 are non-ASCII characters, so saving the source in an encoding that
    ''' lacks them would change the value.
    ''' </summary>
    Public txtF45T102 As String = "Print Language"
    Public txtF45T111 As String = "Language Name"
    Public txtF45T121 As String = "Delete this Print Language"
    Public txtF45T131 As String = "Race List Printout"
    Public txtF45T132 As String = "Race list"
    Public txtF45T133 As String = "Session"
    Public txtF45T134 As String = "Tie break"
    Public txtF45T135 As String = "Final"
    Public txtF45T136 As String = "1st. Final"
    Public txtF45T137 As String = "2nd. Final"
    Public txtF45T151 As String = "Race names are defined on the Configure Races screen."

    Public txtF45T501 As String = "Print Language Name"
    Public txtF45T502 As String = "Give the name of the new Print language..."
    Public txtF45T511 As String = "Delete Print Language"
    Public txtF45T512 As String = "Do you want to delete this Print Language?"
    Public txtF45T513 As String = "Write 'YES' and press OK to DELETE this Print Language."
    Public txtF45T514 As String = "Otherwise press ’CANCEL’."
    Public txtF45T521 As String = "Print language deleted"
    Public txtF45T522 As String = "The Print Language has been deleted."

    ''' <summary>
    ''' Backup and restore texts. The restore categories at 151 to 158 are separate labels, and
    ''' "Races" (156) and "Race Lists" (155) are different fields with different values.
    ''' </summary>
    Public txtF46T101 As String = "Backup"
    Public txtF46T111 As String = "Select Backup Folder"
    Public txtF46T112 As String = "Select new Backup Folder"
    Public txtF46T113 As String = "Reset to Default"
    Public txtF46T121 As String = "Start Backup"


    Public txtF47T101 As String = "Restore"
    Public txtF47T102 As String = "Specify"
    Public txtF47T111 As String = "Select Backup / Restore Folder"
    Public txtF47T112 As String = "Select new Backup folder to Restore from"
    Public txtF47T113 As String = "Reset to Default"
    Public txtF47T121 As String = "Select Backup to Restore from"

    Public txtF47T131 As String = "Select Restore Behavior"
    Public txtF47T132 As String = "Over-Write files with same name"
    Public txtF47T141 As String = "Select What to Restore"
    Public txtF47T151 As String = "Competitions"
    Public txtF47T152 As String = "Draws"
    Public txtF47T153 As String = "Equipment"
    Public txtF47T154 As String = "Languages"
    Public txtF47T155 As String = "Race Lists"
    Public txtF47T156 As String = "Races"
    Public txtF47T157 As String = "Print languages"
    Public txtF47T158 As String = "System Information"
    Public txtF47T171 As String = "Start the Restore"

    ''' <summary>
    ''' File-selection dialog texts: instructions, the select and unselect captions, the All and
    ''' None choices, and count labels that end in colons.
    ''' </summary>
    Public txtF48T101 As String = "Select individual files"
    Public txtF48T102 As String = "Select what to Restore"
    Public txtF48T111 As String = "Mark the files that you intend to restore. Then click OK."
    Public txtF48T112 As String = "To cancel the changes you did press Cancel."
    Public txtF48T121 As String = "Select All"
    Public txtF48T122 As String = "Unselect All"
    Public txtF48T201 As String = "All"
    Public txtF48T202 As String = "None"
    Public txtF48T211 As String = "Total num. entries:"
    Public txtF48T212 As String = "Num. Selected:"
    Public txtF48T213 As String = "Num. Unselected:"

    ''' <summary>
    ''' Multi-language print and preliminary-results texts. As elsewhere, 101 and 102 repeat the
    ''' same title in each group.
    ''' </summary>
    Public txtF50T101 As String = "Multi Language Print"
    Public txtF50T102 As String = "Multi Language Print"
    Public txtF50T111 As String = "Please select the languages that you intend to print the Race List in."

    Public txtF51T101 As String = "Preliminary Results"
    Public txtF51T102 As String = "Preliminary Results"
    Public txtF51T111 As String = "Last Race only"
    Public txtF51T112 As String = "Including last Race"
    Public txtF51T121 As String = "Press any key or the mouse to close this window."

    Public txtF52T101 As String = "Read Warning"
    Public txtF52T111 As String = "Folders or unrecognised files were found in the Registration Form Input folder."
    Public txtF52T121 As String = "Some Registration Forms may not have been processed."
    Public txtF52T131 As String = "Please mind the following general guidelines...."
    Public txtF52T141 As String = " - Always keep all the Registration Forms for a competition in a unique folder."
    Public txtF52T151 As String = " - No other Files or Folders should be stored together with the Registration Forms."
    Public txtF52T161 As String = " - Do NOT store Registration Forms for several competitions in the same folder."
    Public txtF52T171 As String = "Check the following detailed information for files that was not processed. If any of these files are valid Registration Forms they must be opened manually and its information must be added to SyveVel manually."
    Public txtF52T181 As String = " - Excel Registration Forms must be opened using Microsoft Excel. "
    Public txtF52T191 As String = " - GPRF Registration Forms are plain text files and can be opened using Notepad or any other text editor."
    Public txtF52T201 As String = "Please see the Documentation, chapter 'Reading Microsoft Excel files' for more info."

    ''' <summary>
    ''' Two closing dialogs whose 121 to 125 sentences are word for word the same in both groups.
    ''' Only their titles at 111 differ, and all ten sentence fields are still independent.
    ''' </summary>
    Public txtF62T111 As String = "Save the changes?"
    Public txtF62T121 As String = "Changes have been made on this screen."
    Public txtF62T122 As String = "Do you want to Save them before closing this screen?"
    Public txtF62T123 As String = "Press Yes to Save the changes before Closing."
    Public txtF62T124 As String = "Press No to Close without saving."
    Public txtF62T125 As String = "Press Cancel to return to the Screen."

    Public txtF65T111 As String = "Close without saving"
    Public txtF65T121 As String = "Changes have been made on this screen."
    Public txtF65T122 As String = "Do you want to Save them before closing this screen?"
    Public txtF65T123 As String = "Press Yes to Save the changes before Closing."
    Public txtF65T124 As String = "Press No to Close without saving."
    Public txtF65T125 As String = "Press Cancel to return to the Screen."

    ''' <summary>
    ''' Invalid-data warning: a title plus three sentences. 121 contains a non-ASCII apostrophe, so
    ''' the same encoding concern applies as for txtF45T514.
    ''' </summary>
    Public txtF67T111 As String = "Invalid dataX"
    Public txtF67T121 As String = "Warning! The data you are saving are not valied and can’t be used by other screens that depend on data from this screen."
    Public txtF67T122 As String = "If you stilll want to Save then press Yes"
    Public txtF67T123 As String = "If you do not want to save then Press No"

    ''' <summary>
    ''' Newer-version notice. The tens digit in 311 to 332 picks the notice kind: 1 for version, 2
    ''' for release, 3 for update. Each kind has a headline ending in 1 and a detail sentence ending
    ''' in 2. 341 has no trailing space and 342 begins with a comma and a space, so the stored text
    ''' already includes that separator.
    ''' </summary>
    Public txtF68T101 As String = "Info about the newest available version...."
    Public txtF68T111 As String = "Click anywhere inside this window to close it..."
    Public txtF68T311 As String = "A new version of SyveVel is available."
    Public txtF68T312 As String = "The new version will add major enhancements to the program as well as solving minor problems that may have been found since the last release."
    Public txtF68T321 As String = "A new release of SyveVel is available."
    Public txtF68T322 As String = "The new release will add minor enhancements to the program as well as solving minor problems that may have been found since the last release."
    Public txtF68T331 As String = "An update to SyveVel is available."
    Public txtF68T332 As String = "The latest update will solve some minor problems for the version you are using."
    Public txtF68T341 As String = "You are running version"
    Public txtF68T342 As String = ", the latest available version is version"
    Public txtF68T343 As String = "You should always use the latest version available when hosting competitions."
    Public txtF68T344 As String = "Click the link below and view the details about the newest version available."

    ''' <summary>
    ''' Four parallel warning dialogs, each with a "Warning!!" title at T102. Their four sentences
    ''' have a tens digit that rises by one per group: F69 uses 111 to 114, F70 uses 121 to 124, F71
    ''' uses 131 to 134, and F72 uses 141 to 144. So the matching sentence in F71 is found by adding
    ''' 20 to its F69 suffix.
    ''' </summary>
    Public txtF69T102 As String = "Warning!!"
    Public txtF69T111 As String = "If you make changes to the Competition Basic Info, ALL current and/or previously saved info on ALL OTHER screens will become obsolete."
    Public txtF69T112 As String = "ALL printouts previously made from these screens must be reprinted based on the new Basic Info."
    Public txtF69T113 As String = "Press OK to save the new Basic Info and delete all info on all other screens."
    Public txtF69T114 As String = "Press Cancel to keep the old data."


    Public txtF70T102 As String = "Warning!!"
    Public txtF70T121 As String = "If you make changes to the Race List, all current and/or previously saved info on the Online Score Sheets screen will become obsolete."
    Public txtF70T122 As String = "All printouts previously made from the Online Score Sheets screen must be reprinted based on the new Race List."
    Public txtF70T123 As String = "Press OK to save the new Race List and delete all info on the Online Score Sheets screen."
    Public txtF70T124 As String = "Press Cancel to keep the old data."

    Public txtF71T102 As String = "Warning!!"
    Public txtF71T131 As String = "If you make changes to the Participant Info, all current and/or previously saved info on the Draw screen and the Online Score Sheets screen will become obsolete."
    Public txtF71T132 As String = "All printouts previously made from the Draw screen and the Online Score Sheets screen must be reprinted based on the new Partisipant info."
    Public txtF71T133 As String = "Press OK to save the new Participant Info and delete all info on the Draw screen and the Online Score Sheets screen."
    Public txtF71T134 As String = "Press Cancel to keep the old data."

    Public txtF72T102 As String = "Warning!!"
    Public txtF72T141 As String = "If you make changes to the Draw, all current and/or previously saved info on the Online Score Sheets screen will become obsolete."
    Public txtF72T142 As String = "All printouts previously made from the Online Score Sheets screen must be reprinted based on the new Draw."
    Public txtF72T143 As String = "Press OK to save the new Draw and delete all info on the Online Score Sheets screen."
    Public txtF72T144 As String = "Press Cancel to keep the old data."

    ''' <summary>
    ''' Unsaved-data exit dialog: a title, a warning, two button captions, an intro line, and three
    ''' instruction sentences.
    ''' </summary>
    Public txtF73T101 As String = "Competitions with unsaved data"
    Public txtF73T102 As String = "Warning!!"
    Public txtF73T111 As String = "View Competitions"
    Public txtF73T112 As String = "Exit without Saving"
    Public txtF73T121 As String = "The following Competition(s) contain unsaved data..."
    Public txtF73T131 As String = "Do you want to review and save these competition(s) before ending SyveVel?"
    Public txtF73T132 As String = "Press 'View Competitions' to abort Exit and review the unsaved competition(s)."
    Public txtF73T133 As String = "Press 'Exit without Saving' to End SyveVel now."

    ''' <summary>
    ''' Print-options dialog texts for paper score sheets: two headings, one option caption and a
    ''' cancel caption.
    ''' </summary>
    Public txtF77T101 As String = "Score Sheets print options"
    Public txtF77T102 As String = "Print options for the Paper Score Sheets"
    Public txtF77T111 As String = "Use Hat Colour on the Paper Score Sheets"
    Public txtF77T121 As String = "Cancel Print"

    ''' <summary>
    ''' About-dialog texts: a title, a short name at 111, a contact line split into a lead-in (131)
    ''' and a separate value (132), a close caption and a disclaimer. The paragraphs at 201 to 206
    ''' are each held in their own field, so any one can be replaced without touching the others.
    ''' </summary>
    Public txtF89T101 As String = "About SyveVel"
    Public txtF89T111 As String = "SyveVel"
    Public txtF89T131 As String = "Please direct comments and questions to"
    Public txtF89T132 As String = "contact@mounted-games.example"
    Public txtF89T171 As String = "Close About"
    Public txtF89T181 As String = "SyveVel is deliverd AS IS with no warranty of any kind. Please read the Licence document."
    Public txtF89T201 As String = "The project that is now known as SyveVel started out spring 2008. Its purpose is to organize, reduce and simplify the paper work related to hosting a Mounted Games competition. The goal is that preparing and finishing all the papers, documents and results should not take more than one hour for any competition."
    Public txtF89T202 As String = "During the development period valuable input has come from people that hosts Mounted Games competitions and from IMGA’s president Paul Jensen. Some countries are already using the program."
    Public txtF89T203 As String = "Programing and design is by Erik Nordby."
    Public txtF89T204 As String = "SyveVel is still being developed and maintained. New features, improvements and documents will be added in later versions."
    Public txtF89T205 As String = "The SyveVel website is found at www.mounted-games.example."
    Public txtF89T206 As String = "Please report any problems, comments or suggestions to developer@mounted-games.example."

End Module
