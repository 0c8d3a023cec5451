' Builds the program's table of measurement-unit families in the shared CodeBase.UnitFamily array,
' with one CUnitFamily object per UNIT_TYPE_ index. SetUpUnitArray first replaces the array with
' 38 fresh families, all marked FamilyStatus 1. It then visits each family in its own With block.
' A block may reset the status to 0, sets a display name, registers unit names through AddUnitType
' and usually names one of them as BaseUnit. It ends with two SetDefaultUnitType calls. Everything
' is keyed by exact unit-name strings, and the names passed to BaseUnit and SetDefaultUnitType
' always match ones added earlier in the same block.
Partial Module Units


    ''' <summary>
    ''' Fills every family in a fixed order: allocate the array, give each slot a blank family, then
    ''' configure families one by one. Each With block touches only its own slot, so blocks could be
    ''' reordered without changing the result. Calling the routine again rebuilds the table from
    ''' nothing rather than adding to what is there.
    ''' </summary>
    Friend Sub SetUpUnitArray()
        Dim iFamily As Integer
        ' ReDim without Preserve discards any families built earlier and leaves 38 slots, indices
        ' 0 through 37. Every UNIT_TYPE_ constant used below must fall in that range. A constant
        ' of 38 or more would raise IndexOutOfRangeException at its With line, and the routine
        ' would stop with only part of the table configured.
        ReDim CodeBase.UnitFamily(37)
        For iFamily = 0 To 37
            ' A separate object goes into each slot before any configuration, so no index holds
            ' Nothing. That includes any index no block below addresses. The With blocks only
            ' assign members and call methods on the slot, so they depend on this object already
            ' existing.
            CodeBase.UnitFamily(iFamily) = New CUnitFamily
            ' The status given to every slot is 1. Blocks that set FamilyStatus = 0 override it.
            ' Blocks with no FamilyStatus line keep this 1: velocity, pressure, temperature,
            ' density, pressure absolute, conductivity, specific heat, viscosity, kinematic
            ' viscosity, enthalpy, percent, temperature differential, specific volume, surface
            ' tension and beta.
            CodeBase.UnitFamily(iFamily).FamilyStatus = 1
        Next

        ' The length block is the pattern the others follow. It sets the status and name, adds
        ' units with AddUnitType, picks one added name as BaseUnit, then sets two defaults. The
        ' unit names are the keys the later lines refer to.
        With CodeBase.UnitFamily(UNIT_TYPE_LENGTH)
            .FamilyStatus = 0
            .FamilyName = "Length Units"
            ' The AddUnitType arguments in order are: the unit name string, a UNIT_OPTION_ tag, an
            ' integer flag (1 here), a long description and DIR_STD. Every call in this routine
            ' passes DIR_STD last. Only a few calls pass 0 as the flag.
            .AddUnitType("cm", UNIT_OPTION_METRIC, 1, "Centimeters", DIR_STD) 'cm
            .AddUnitType("feet", UNIT_OPTION_ENG, 1, "Feet", DIR_STD) 'ft
            .AddUnitType("inches", UNIT_OPTION_ENG, 1, "Inches", DIR_STD) 'in
            .AddUnitType("km", UNIT_OPTION_METRIC, 1, "Kilometers", DIR_STD) 'km
            .AddUnitType("meters", UNIT_OPTION_METRIC, 1, "Meters", DIR_STD)
            .AddUnitType("microinches", UNIT_OPTION_ENG, 1, "One-millionth of an inch", DIR_STD) 'microinches
            .AddUnitType("miles", UNIT_OPTION_ENG, 1, "Miles", DIR_STD) 'mile
            .AddUnitType("mm", UNIT_OPTION_METRIC, 1, "Millimeters", DIR_STD) 'mm
            ' BaseUnit is assigned a plain string, so it must be spelled exactly as one of the
            ' names just added. Here that is "feet", the second entry.
            .BaseUnit = "feet"

            ' The defaults come in two calls: the first passes -1, the second UNIT_OPTION_METRIC.
            ' Both names, "feet" and "meters", were added above. The calls come after the
            ' AddUnitType list, so the named units already exist in the family when they run.
            .SetDefaultUnitType("feet", -1)
            .SetDefaultUnitType("meters", UNIT_OPTION_METRIC)
        End With

        ' The area names put the exponent on the full word ("feet2", "inches2"). Kinematic
        ' viscosity uses the short form "ft2/sec" instead, so code that builds or compares unit
        ' names has to use the spelling of the family it is looking in.
        With CodeBase.UnitFamily(UNIT_TYPE_AREA)
            .FamilyStatus = 0
            .FamilyName = "Area Units"
            .AddUnitType("cm2", UNIT_OPTION_METRIC, 1, "Square Centimeters", DIR_STD)
            .AddUnitType("feet2", UNIT_OPTION_ENG, 1, "Square Feet", DIR_STD)
            .AddUnitType("inches2", UNIT_OPTION_ENG, 1, "Square Inches", DIR_STD)
            .AddUnitType("meters2", UNIT_OPTION_METRIC, 1, "Square Meters", DIR_STD)
            .AddUnitType("mm2", UNIT_OPTION_METRIC, 1, "Square Millimeters", DIR_STD)
            ' The base is square feet, which parallels "feet" as the length base. The metric
            ' default further down is "meters2".
            .BaseUnit = "feet2"

            .SetDefaultUnitType("feet2", -1)
            .SetDefaultUnitType("meters2", UNIT_OPTION_METRIC)
        End With

        ' The volume family spells cubic feet "feet3". The volumetric flow family below spells it
        ' "ft3", so a string valid in one family is not automatically valid in the other.
        With CodeBase.UnitFamily(UNIT_TYPE_VOLUME)
            .FamilyStatus = 0
            .FamilyName = "Volume Units"
            .AddUnitType("acre-ft", UNIT_OPTION_ENG, 1, "Acre Feet", DIR_STD)
            .AddUnitType("barrels", UNIT_OPTION_ENG, 1, "Barrels", DIR_STD) 'barrel
            .AddUnitType("cm3", UNIT_OPTION_METRIC, 1, "Cubic Centimeters", DIR_STD) 'cm3
            .AddUnitType("feet3", UNIT_OPTION_ENG, 1, "Cubic Feet", DIR_STD) 'ft3
            .AddUnitType("gal", UNIT_OPTION_ENG, 1, "Gallons", DIR_STD) 'gal
            ' "gal" and "gal-UK" are separate entries, both tagged English. The suffix is the only
            ' difference between the two name strings.
            .AddUnitType("gal-UK", UNIT_OPTION_ENG, 1, "U.K. Gallons", DIR_STD)  'UK gal
            .AddUnitType("inches3", UNIT_OPTION_ENG, 1, "Cubic Inches", DIR_STD) 'in3
            .AddUnitType("liter", UNIT_OPTION_METRIC, 1, "Liters", DIR_STD) 'liter
            .AddUnitType("meters3", UNIT_OPTION_METRIC, 1, "Cubic Meters", DIR_STD) 'm3
            .AddUnitType("ml", UNIT_OPTION_METRIC, 1, "Milliliters", DIR_STD) 'ml
            .AddUnitType("mm3", UNIT_OPTION_METRIC, 1, "Cubic Millimeters", DIR_STD) 'mm3
            ' The base is "feet3", which matches the spelling added a few lines up. "ft3" would
            ' not match any name in this family.
            .BaseUnit = "feet3"

            .SetDefaultUnitType("feet3", -1)
            .SetDefaultUnitType("meters3", UNIT_OPTION_METRIC)
        End With

        ' The velocity block has no FamilyStatus assignment, so this family keeps the status 1 set
        ' in the opening loop. The length, area and volume families before it were all set to 0.
        With CodeBase.UnitFamily(UNIT_TYPE_VELOCITY)
            .FamilyName = "Velocity Units"
            .AddUnitType("cm/sec", UNIT_OPTION_METRIC, 1, "Centimeters per Second", DIR_STD) 'cm/sec
            .AddUnitType("cm/min", UNIT_OPTION_METRIC, 1, "Centimeters per Minute", DIR_STD) 'cm/min
            .AddUnitType("cm/hr", UNIT_OPTION_METRIC, 1, "Centimeters per Hour", DIR_STD) 'cm/hr
            .AddUnitType("feet/sec", UNIT_OPTION_ENG, 1, "Feet per Second", DIR_STD) 'ft/sec
            .AddUnitType("feet/min", UNIT_OPTION_ENG, 1, "Feet per Minute", DIR_STD) 'ft/min
            .AddUnitType("feet/hr", UNIT_OPTION_ENG, 1, "Feet per Hour", DIR_STD) 'ft/hr
            .AddUnitType("feet/day", UNIT_OPTION_ENG, 1, "Feet per Day", DIR_STD) 'ft/day
            .AddUnitType("inches/sec", UNIT_OPTION_ENG, 1, "Inches per Second", DIR_STD) 'in/sec
            .AddUnitType("inches/min", UNIT_OPTION_ENG, 1, "Inches per Minute", DIR_STD) 'in/min
            .AddUnitType("km/sec", UNIT_OPTION_METRIC, 1, "Kilometers per Second", DIR_STD) 'km/sec
            .AddUnitType("km/min", UNIT_OPTION_METRIC, 1, "Kilometers per Minute", DIR_STD) 'km/min
            .AddUnitType("km/hr", UNIT_OPTION_METRIC, 1, "Kilometers per Hour", DIR_STD) 'km/hr
            .AddUnitType("km/day", UNIT_OPTION_METRIC, 1, "Kilometers per Day", DIR_STD) 'km/day
            .AddUnitType("meters/sec", UNIT_OPTION_METRIC, 1, "Meters per Second", DIR_STD) 'm/sec
            .AddUnitType("meters/min", UNIT_OPTION_METRIC, 1, "Meters per Minute", DIR_STD) 'm/min
            .AddUnitType("meters/hr", UNIT_OPTION_METRIC, 1, "Meters per Hour", DIR_STD) 'm/hr
            .AddUnitType("meters/day", UNIT_OPTION_METRIC, 1, "Meters per Day", DIR_STD) 'm/day
            .AddUnitType("miles/hr", UNIT_OPTION_ENG, 1, "Miles per Hour", DIR_STD) 'miles/hr
            .AddUnitType("miles/day", UNIT_OPTION_ENG, 1, "Miles per Day", DIR_STD) 'miles/day
            ' The base and the status -1 default are both "feet/sec". The metric default is
            ' "meters/sec", which is also added above.
            .BaseUnit = "feet/sec"

            .SetDefaultUnitType("feet/sec", -1)
            .SetDefaultUnitType("meters/sec", UNIT_OPTION_METRIC)
        End With

        ' The volumetric flow rates list each volume unit with several time denominators. Barrels,
        ' cm3, ft3, gal, gal-UK and liters get their own sets, with day only for some of them.
        With CodeBase.UnitFamily(UNIT_TYPE_FLOW_RATE_VOL)
            .FamilyStatus = 0
            .FamilyName = "Volumetric Flow Rate Units"
            .AddUnitType("acre-ft/sec", UNIT_OPTION_ENG, 1, "Acre-Feet per Second", DIR_STD)
            .AddUnitType("acre-ft/min", UNIT_OPTION_ENG, 1, "Acre-Feet per Minute", DIR_STD)
            .AddUnitType("acre-ft/hr", UNIT_OPTION_ENG, 1, "Acre-Feet per Hour", DIR_STD)
            .AddUnitType("acre-ft/day", UNIT_OPTION_ENG, 1, "Acre-Feet per Day", DIR_STD)
            .AddUnitType("barrels/sec", UNIT_OPTION_ENG, 1, "Barrels per Second", DIR_STD) 'bbl/sec
            .AddUnitType("barrels/min", UNIT_OPTION_ENG, 1, "Barrels per Minute", DIR_STD) 'bbl/min
            .AddUnitType("barrels/hr", UNIT_OPTION_ENG, 1, "Barrels per Hour", DIR_STD) 'bbl/hr
            .AddUnitType("barrels/day", UNIT_OPTION_ENG, 1, "Barrels per Day", DIR_STD) 'bbl/day
            .AddUnitType("cm3/sec", UNIT_OPTION_METRIC, 1, "Cubic Centimeters per Second", DIR_STD) 'cm3/sec
            .AddUnitType("cm3/min", UNIT_OPTION_METRIC, 1, "Cubic Centimeters per Minute", DIR_STD) 'cm3/min
            .AddUnitType("cm3/hr", UNIT_OPTION_METRIC, 1, "Cubic Centimeters per Hour", DIR_STD) 'cm3/hr
            ' The cubic-feet flow names use "ft3" while the cubic-inch ones use "in3". These are
            ' the exact keys BaseUnit and any lookup must use.
            .AddUnitType("ft3/sec", UNIT_OPTION_ENG, 1, "Cubic Feet per Second", DIR_STD) 'ft3/sec
            .AddUnitType("ft3/min", UNIT_OPTION_ENG, 1, "Cubic Feet per Minute", DIR_STD) 'ft3/min
            .AddUnitType("ft3/hr", UNIT_OPTION_ENG, 1, "Cubic Feet per Hour", DIR_STD) 'ft3/hr
            .AddUnitType("ft3/day", UNIT_OPTION_ENG, 1, "Cubic Feet per Day", DIR_STD) 'ft3/day
            .AddUnitType("gal/sec", UNIT_OPTION_ENG, 1, "Gallons per Second", DIR_STD) 'gal/sec
            .AddUnitType("gal/min", UNIT_OPTION_ENG, 1, "Gallons per Minute", DIR_STD) 'gal/min
            .AddUnitType("gal/hr", UNIT_OPTION_ENG, 1, "Gallons per Hour", DIR_STD) 'gal/hr
            .AddUnitType("gal/day", UNIT_OPTION_ENG, 1, "Gallons per Day", DIR_STD) 'gal/day
            .AddUnitType("gal-UK/sec", UNIT_OPTION_ENG, 1, "U.K. Gallons per Second", DIR_STD) 'UK gal/sec
            .AddUnitType("gal-UK/min", UNIT_OPTION_ENG, 1, "U.K. Gallons per Minute", DIR_STD) 'UK gal/min
            .AddUnitType("gal-UK/hr", UNIT_OPTION_ENG, 1, "U.K. Gallons per Hour", DIR_STD) 'UK gal/hr
            .AddUnitType("gal-UK/day", UNIT_OPTION_ENG, 1, "U.K. Gallons per Day", DIR_STD) 'UK gal/day
            .AddUnitType("in3/sec", UNIT_OPTION_ENG, 1, "Cubic Inches per Second", DIR_STD) 'in3/sec
            .AddUnitType("in3/min", UNIT_OPTION_ENG, 1, "Cubic Inches per Minute", DIR_STD) 'in3/min
            .AddUnitType("in3/hr", UNIT_OPTION_ENG, 1, "Cubic Inches per Hour", DIR_STD) 'in3/hr
            .AddUnitType("liter/sec", UNIT_OPTION_METRIC, 1, "Liters per Second", DIR_STD) 'liter/sec
            .AddUnitType("liter/min", UNIT_OPTION_METRIC, 1, "Liters per Minute", DIR_STD) 'liter/min
            .AddUnitType("liter/hr", UNIT_OPTION_METRIC, 1, "Liters per Hour", DIR_STD) 'liter/hr
            .AddUnitType("m3/sec", UNIT_OPTION_METRIC, 1, "Cubic Meters per Second", DIR_STD) 'm3/sec
            .AddUnitType("m3/min", UNIT_OPTION_METRIC, 1, "Cubic Meters per Minute", DIR_STD) 'm3/min
            .AddUnitType("m3/hr", UNIT_OPTION_METRIC, 1, "Cubic Meters per Hour", DIR_STD) 'm3/hr
            .AddUnitType("m3/day", UNIT_OPTION_METRIC, 1, "Cubic Meters per Day", DIR_STD) 'm3/day
            .AddUnitType("mm3/sec", UNIT_OPTION_METRIC, 1, "Cubic Millimeters per Second", DIR_STD) 'mm3/sec
            .AddUnitType("mm3/min", UNIT_OPTION_METRIC, 1, "Cubic Millimeters per Minute", DIR_STD) 'mm3/min
            .AddUnitType("mm3/hr", UNIT_OPTION_METRIC, 1, "Cubic Millimeters per Hour", DIR_STD) 'mm3/hr
            ' The base is "ft3/sec", not the "feet3" spelling the volume family uses.
            .BaseUnit = "ft3/sec"

            ' The -1 default "gal/min" is a different unit from the base "ft3/sec". This shows
            ' that the default and BaseUnit are set separately and need not agree.
            .SetDefaultUnitType("gal/min", -1)
            .SetDefaultUnitType("m3/sec", UNIT_OPTION_METRIC)
        End With

        ' The mass flow family holds mass-per-time units. It also includes the block of standard
        ' and normal volumetric rates below, which are registered differently from the mass units
        ' around them.
        With CodeBase.UnitFamily(UNIT_TYPE_FLOW_RATE_MASS)
            .FamilyStatus = 0
            .FamilyName = "Mass Flow Rate Units"
            .AddUnitType("gram/sec", UNIT_OPTION_METRIC, 1, "Grams per Second", DIR_STD)
            .AddUnitType("gram/min", UNIT_OPTION_METRIC, 1, "Grams per Minute", DIR_STD)
            .AddUnitType("kg/sec", UNIT_OPTION_METRIC, 1, "Kilograms per Second", DIR_STD)
            .AddUnitType("kg/min", UNIT_OPTION_METRIC, 1, "Kilograms per Minute", DIR_STD)
            .AddUnitType("kg/hr", UNIT_OPTION_METRIC, 1, "Kilograms per Hour", DIR_STD) 'kg/hr
            .AddUnitType("kg/day", UNIT_OPTION_METRIC, 1, "Kilograms per Day", DIR_STD) 'kg/day
            .AddUnitType("lbm/sec", UNIT_OPTION_ENG, 1, "Pounds Mass per Second", DIR_STD) 'lbm/sec
            .AddUnitType("lbm/min", UNIT_OPTION_ENG, 1, "Pounds Mass  per Minute", DIR_STD) 'lbm/min
            .AddUnitType("lbm/hr", UNIT_OPTION_ENG, 1, "Pounds Mass  per Hour", DIR_STD) 'lbm/hr
            .AddUnitType("lbm/day", UNIT_OPTION_ENG, 1, "Pounds Mass  per Day", DIR_STD) 'lbm/day
            .AddUnitType("m-ton/sec", UNIT_OPTION_ENG, 1, "Metric Tons per Second", DIR_STD) 'm-ton/sec
            .AddUnitType("m-ton/min", UNIT_OPTION_ENG, 1, "Metric Tons  per Minute", DIR_STD) 'm-ton/min
            .AddUnitType("m-ton/hr", UNIT_OPTION_ENG, 1, "Metric Tons  per Hour", DIR_STD) 'm-ton/hr
            .AddUnitType("m-ton/day", UNIT_OPTION_ENG, 1, "Metric Tons  per Day", DIR_STD) 'm-ton/day
            'for standard (euquals per on orifice method)
            .AddUnitType("MMNcfh", UNIT_OPTION_ENG, 0, "", DIR_STD) '"Million Normal Cubic Feet per Hour"
            ' From the MMNcfh entry just above through "sm3/d", every call passes 0 as the flag
            ' and an empty description string, with the readable name kept only in the trailing
            ' comment. These are the only AddUnitType calls in this family that pass 0.
            .AddUnitType("MMNcfd", UNIT_OPTION_ENG, 0, "", DIR_STD) '"Million Normal Cubic Feet per Day"
            .AddUnitType("MMNm3/h", UNIT_OPTION_METRIC, 0, "", DIR_STD) '"Million Normal Cubic Meters per Hour"
            .AddUnitType("MMNm3/d", UNIT_OPTION_METRIC, 0, "", DIR_STD) '"Million Normal Cubic Meters per Day"
            .AddUnitType("MMscfh", UNIT_OPTION_ENG, 0, "", DIR_STD) '"Million Standard Cubic Feet per Hour"
            .AddUnitType("MMscfd", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Standard Cubic Feet per Day"
            .AddUnitType("MMsm3/h", UNIT_OPTION_METRIC, 0, "", DIR_STD) '"Million Standard Cubic Meters per Hour"
            .AddUnitType("MMsm3/d", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Standard Cubic Meters per Day"
            .AddUnitType("Ncfs", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Normal Cubic Feet per sec"
            .AddUnitType("Ncfm", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Normal Cubic Feet per min"
            .AddUnitType("Ncfh", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Normal Cubic Feet per hour"
            .AddUnitType("Ncfd", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Normal Cubic Feet per day"
            .AddUnitType("Nm3/s", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Normal Cubic Meters per sec"
            .AddUnitType("Nm3/m", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Normal Cubic Meters per min"
            .AddUnitType("Nm3/h", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Normal Cubic Meters per hour"
            .AddUnitType("Nm3/d", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Normal Cubic Meters per day"
            .AddUnitType("scfs", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Cubic Feet per sec"
            .AddUnitType("scfh", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Cubic Feet per hour"
            .AddUnitType("scfm", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Cubic Feet per min"
            .AddUnitType("scfd", UNIT_OPTION_ENG, 0, "", DIR_STD) '           Cubic Feet per day"
            .AddUnitType("sm3/s", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Cubic Meters per sec"
            .AddUnitType("sm3/m", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Cubic Meters per min"
            .AddUnitType("sm3/h", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Cubic Meters per hour"
            .AddUnitType("sm3/d", UNIT_OPTION_METRIC, 0, "", DIR_STD) '           Cubic Meters per day"
            'end for standard (euquals per on orifice method)
            .AddUnitType("slug/sec", UNIT_OPTION_ENG, 1, "Slug per Second", DIR_STD) 'slug/sec
            ' The slug and ton rates go back to a flag of 1 and a full description, like the mass
            ' units before the standard-volume run.
            .AddUnitType("slug/min", UNIT_OPTION_ENG, 1, "Slug per Minute", DIR_STD) 'slug/min
            .AddUnitType("slug/hr", UNIT_OPTION_ENG, 1, "Slug per Hour", DIR_STD) 'slug/hr
            .AddUnitType("slug/day", UNIT_OPTION_ENG, 1, "Slug per Day", DIR_STD) 'slug/day
            .AddUnitType("ton/sec", UNIT_OPTION_ENG, 1, "Ton per Second", DIR_STD) 'ton/sec
            .AddUnitType("ton/min", UNIT_OPTION_ENG, 1, "Ton per Minute", DIR_STD) 'ton/min
            .AddUnitType("ton/hr", UNIT_OPTION_ENG, 1, "Ton per Hour", DIR_STD) 'ton/hr
            .AddUnitType("ton/day", UNIT_OPTION_ENG, 1, "Ton per Day", DIR_STD) 'ton/day
            ' The base is "lbm/sec", and it is also the status -1 default. The metric default
            ' "kg/sec" appears earlier in this block.
            .BaseUnit = "lbm/sec"

            .SetDefaultUnitType("lbm/sec", -1)
            .SetDefaultUnitType("kg/sec", UNIT_OPTION_METRIC)
        End With

        ' The pressure family keeps status 1 and mixes absolute and gage units in one list. Gage
        ' variants are separate names marked with "(g)", or "G" for "barG", so each reading style
        ' has its own unit key.
        With CodeBase.UnitFamily(UNIT_TYPE_PRESSURE)
            .FamilyName = "Pressure Units"
            ' "atm", "bar" and "barG" are tagged UNIT_OPTION_NONE rather than the English or
            ' metric option used for the other pressure units.
            .AddUnitType("atm", UNIT_OPTION_NONE, 1, "Atmospheres", DIR_STD) 'atm
            .AddUnitType("bar", UNIT_OPTION_NONE, 1, "Bars Absolute", DIR_STD) 'bar
            .AddUnitType("barG", UNIT_OPTION_NONE, 1, "Bars Gage", DIR_STD)
            .AddUnitType("dyn/cm2", UNIT_OPTION_METRIC, 1, "Dynes per Square Centimeter Absolute", DIR_STD)
            .AddUnitType("dyn/cm2 (g)", UNIT_OPTION_METRIC, 1, "Dynes per Square Centimeter Gage", DIR_STD)
            .AddUnitType("ft. H2O std.", UNIT_OPTION_ENG, 1, "Feet of Water Column Absolute", DIR_STD) 'ft. H2O at 4 C.
            .AddUnitType("ft. H2O std. (g)", UNIT_OPTION_ENG, 1, "Feet of Water Column Gage", DIR_STD) 'ft. H2O at 4 C.(g)
            .AddUnitType("in. H2O std.", UNIT_OPTION_ENG, 1, "Inches of Water Column Absolute", DIR_STD) 'in. H2O at 4 C.
            .AddUnitType("in. H2O std. (g)", UNIT_OPTION_ENG, 1, "Inches of Water Column Gage", DIR_STD) 'in. H2O at 4 C.(g)
            .AddUnitType("in. Hg", UNIT_OPTION_ENG, 1, "Inches of Mercury Absolute", DIR_STD) 'in. Hg at 0 C.
            .AddUnitType("in. Hg (g)", UNIT_OPTION_ENG, 1, "Inches of Mercury Gage", DIR_STD) 'in. Hg at 0 C.(g)
            .AddUnitType("kg/cm2", UNIT_OPTION_METRIC, 1, "Kilograms per Square Centimeter Absolute", DIR_STD) 'kg/cm2
            .AddUnitType("kg/cm2 (g)", UNIT_OPTION_METRIC, 1, "Kilograms per Square Centimeter Gage", DIR_STD) 'kg/cm2(g)
            ' The key is "kPa" with a lowercase k. The trailing comment writes it differently, but
            ' only the string literal is used as the name.
            .AddUnitType("kPa", UNIT_OPTION_METRIC, 1, "Kilopascals Absolute", DIR_STD) 'KPa
            .AddUnitType("kPa (g)", UNIT_OPTION_METRIC, 1, "Kilopascals Gage", DIR_STD) 'KPa (g)
            .AddUnitType("mm H2O std.", UNIT_OPTION_METRIC, 1, "Milimeters of Water Column Absolute", DIR_STD) 'mm H2O at 4 C.
            .AddUnitType("mm H2O std. (g)", UNIT_OPTION_METRIC, 1, "Milimeters of Water Column Gage", DIR_STD) 'mm H2O at 4 C.(g)
            .AddUnitType("mm Hg", UNIT_OPTION_METRIC, 1, "Milimeters of Mercury Absolute", DIR_STD) 'mm Hg at 0 C.
            .AddUnitType("mm Hg (g)", UNIT_OPTION_METRIC, 1, "Milimeters of Mercury Gage", DIR_STD) 'mm Hg at 0 C.(g)
            .AddUnitType("MPa", UNIT_OPTION_METRIC, 1, "Magapascals Absolute", DIR_STD) 'MPa
            .AddUnitType("MPa (g)", UNIT_OPTION_METRIC, 1, "Magapascals Gage", DIR_STD) 'MPa(g)
            .AddUnitType("Pascals", UNIT_OPTION_METRIC, 1, "Pascals Absolute", DIR_STD) 'Pa
            .AddUnitType("Pascals (g)", UNIT_OPTION_METRIC, 1, "Pascals Gage", DIR_STD) 'Pa(g)
            .AddUnitType("psfa", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot Absolute", DIR_STD) 'psfa
            .AddUnitType("psfg", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot Gage", DIR_STD) 'psfg
            .AddUnitType("psia", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch Absolute", DIR_STD) 'psia
            .AddUnitType("psig", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch Gage", DIR_STD) 'psig
            ' The base is "psia", an absolute unit. Both the base and the -1 default point at it,
            ' and the metric default is "MPa".
            .BaseUnit = "psia"

            .SetDefaultUnitType("psia", -1)
            .SetDefaultUnitType("MPa", UNIT_OPTION_METRIC)
        End With

        ' The temperature family keeps status 1 and has four scales. Two are tagged metric and two
        ' English, and "deg. F" serves as both the base and the -1 default.
        With CodeBase.UnitFamily(UNIT_TYPE_TEMPERATURE)
            .FamilyName = "Temperature Units"
            .AddUnitType("deg. C", UNIT_OPTION_METRIC, 1, "Degrees Celsius", DIR_STD) 'C
            .AddUnitType("deg. F", UNIT_OPTION_ENG, 1, "Degrees F", DIR_STD) 'F
            .AddUnitType("deg. K", UNIT_OPTION_METRIC, 1, "Degrees Kelvin", DIR_STD) 'K
            .AddUnitType("deg. R", UNIT_OPTION_ENG, 1, "Degrees Rankine", DIR_STD) 'R
            .BaseUnit = "deg. F"

            .SetDefaultUnitType("deg. F", -1)
            .SetDefaultUnitType("deg. C", UNIT_OPTION_METRIC)
        End With

        'add units for Density
        With CodeBase.UnitFamily(UNIT_TYPE_DENSITY)
            ' The density block keeps status 1. Its units are mass-per-volume pairs plus two
            ' specific-gravity entries that carry no mass or volume unit.
            .FamilyName = "Density Units"
            .AddUnitType("gram/cm3", UNIT_OPTION_METRIC, 1, "Grams per Cubic Centimeter", DIR_STD)
            .AddUnitType("gram/liter", UNIT_OPTION_METRIC, 1, "Grams per Liter", DIR_STD)
            .AddUnitType("kg/cm3", UNIT_OPTION_METRIC, 1, "Kilograms per Cubic Centimeter", DIR_STD)
            .AddUnitType("kg/liter", UNIT_OPTION_METRIC, 1, "Kilograms per Liter", DIR_STD)
            .AddUnitType("kg/m3", UNIT_OPTION_METRIC, 1, "Kilograms per Cubic Meter", DIR_STD) 'kg/m3
            .AddUnitType("lbm/ft3", UNIT_OPTION_ENG, 1, "Pounds Mass per Cubic Foot", DIR_STD) 'lbm/f3
            .AddUnitType("lbm/gal", UNIT_OPTION_ENG, 1, "Pounds Mass per Gallon", DIR_STD) 'lbm/gal
            .AddUnitType("lbm/in3", UNIT_OPTION_ENG, 1, "Pounds Mass per Cubic Inch", DIR_STD) 'lbm/in3
            ' "S.G. air" passes 0 as the flag, unlike every other density entry. It is also tagged
            ' UNIT_OPTION_NONE, like "S.G. water" below.
            .AddUnitType("S.G. air", UNIT_OPTION_NONE, 0, "Specific Gravity of Air", DIR_STD) 'sg 'not used
            .AddUnitType("S.G. water", UNIT_OPTION_NONE, 1, "Specific Gravity of Water", DIR_STD) 'sg
            .AddUnitType("slug/ft3", UNIT_OPTION_ENG, 1, "Slug per Cubic Foot", DIR_STD) 'slug/ft3
            ' The base and the -1 default are both "lbm/ft3". The metric default is "kg/m3".
            .BaseUnit = "lbm/ft3"

            .SetDefaultUnitType("lbm/ft3", -1)
            .SetDefaultUnitType("kg/m3", UNIT_OPTION_METRIC)
        End With

        ' The power family lists energy-per-time units from Btu, calories, ft-lbf, kilocalories
        ' and kilojoules, plus hp and the watt units. The heat rate family further down repeats
        ' this same list under its own index.
        With CodeBase.UnitFamily(UNIT_TYPE_POWER)
            .FamilyStatus = 0
            .FamilyName = "Power Units"
            .AddUnitType("Btu/day", UNIT_OPTION_ENG, 1, "British Thermal Units per Day", DIR_STD)
            .AddUnitType("Btu/hr", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour", DIR_STD)
            .AddUnitType("Btu/min", UNIT_OPTION_ENG, 1, "British Thermal Units per Minute", DIR_STD)
            .AddUnitType("Btu/s", UNIT_OPTION_ENG, 1, "British Thermal Units per Second", DIR_STD)
            .AddUnitType("cal/day", UNIT_OPTION_METRIC, 1, "Calories per Day", DIR_STD)
            .AddUnitType("cal/hr", UNIT_OPTION_METRIC, 1, "Calories per Hour", DIR_STD)
            .AddUnitType("cal/min", UNIT_OPTION_METRIC, 1, "Calories per Minute", DIR_STD)
            .AddUnitType("cal/s", UNIT_OPTION_METRIC, 1, "Calories per Second", DIR_STD)
            .AddUnitType("ft-lbf/day", UNIT_OPTION_ENG, 1, "Foot Pound Force per Day", DIR_STD)
            .AddUnitType("ft-lbf/hr", UNIT_OPTION_ENG, 1, "Foot Pound Force per Hour", DIR_STD)
            .AddUnitType("ft-lbf/min", UNIT_OPTION_ENG, 1, "Foot Pound Force per Minute", DIR_STD)
            .AddUnitType("ft-lbf/s", UNIT_OPTION_ENG, 1, "Foot Pound Force per Second", DIR_STD)
            .AddUnitType("hp", UNIT_OPTION_ENG, 1, "Horsepower", DIR_STD) 'hp
            .AddUnitType("kcal/day", UNIT_OPTION_METRIC, 1, "Kilocalories per Day", DIR_STD)
            .AddUnitType("kcal/hr", UNIT_OPTION_METRIC, 1, "Kilocalories per Hour", DIR_STD)
            .AddUnitType("kcal/min", UNIT_OPTION_METRIC, 1, "Kilocalories per Minute", DIR_STD)
            .AddUnitType("kcal/s", UNIT_OPTION_METRIC, 1, "Kilocalories per Second", DIR_STD)
            .AddUnitType("kJ/day", UNIT_OPTION_METRIC, 1, "Kilojoules per Day", DIR_STD)
            .AddUnitType("kJ/hr", UNIT_OPTION_METRIC, 1, "Kilojoules per Hour", DIR_STD)
            .AddUnitType("kW", UNIT_OPTION_METRIC, 1, "Kilowatts", DIR_STD) 'kw
            .AddUnitType("MW", UNIT_OPTION_METRIC, 1, "Megawatts", DIR_STD) 'Mw
            .AddUnitType("W", UNIT_OPTION_METRIC, 1, "Watts", DIR_STD) 'w
            .BaseUnit = "Btu/s"

            ' The -1 default is "hp" while the base set just above is "Btu/s", so the default does
            ' not follow the base here.
            .SetDefaultUnitType("hp", -1)
            .SetDefaultUnitType("kW", UNIT_OPTION_METRIC)
        End With

        'diameter as defined in piping code
        With CodeBase.UnitFamily(UNIT_TYPE_DIAMETER)
            ' The diameter family reuses the length names "cm", "feet", "inches", "meters",
            ' "microinches" and "mm" but leaves out "km" and "miles". Its entries live in their
            ' own CUnitFamily object, separate from the length family's.
            .FamilyStatus = 0
            .FamilyName = "Diameter Units"
            .AddUnitType("cm", UNIT_OPTION_METRIC, 1, "Centimeters", DIR_STD) 'cm
            .AddUnitType("feet", UNIT_OPTION_ENG, 1, "Feet", DIR_STD) 'ft
            .AddUnitType("inches", UNIT_OPTION_ENG, 1, "Inches", DIR_STD) 'in
            .AddUnitType("meters", UNIT_OPTION_METRIC, 1, "Meters", DIR_STD)
            .AddUnitType("microinches", UNIT_OPTION_ENG, 1, "One-millionth of an inch", DIR_STD) 'microinches
            .AddUnitType("mm", UNIT_OPTION_METRIC, 1, "Millimeters", DIR_STD) 'mm

            ' The base "feet" matches the length family, but the -1 default below is "inches" and
            ' the metric default is "cm" rather than "meters".
            .BaseUnit = "feet"

            .SetDefaultUnitType("inches", -1)
            .SetDefaultUnitType("cm", UNIT_OPTION_METRIC)
        End With

        'add units for pressure differential
        With CodeBase.UnitFamily(UNIT_TYPE_PRES_DIFF)
            ' The pressure differential family reuses several pressure names ("atm", "bar", "kPa",
            ' "MPa", "Pascals") without gage variants. In place of psia and psfa it has "psid" and
            ' "psfd".
            .FamilyStatus = 0
            .FamilyName = "Pressure Differential Units"
            .AddUnitType("atm", UNIT_OPTION_NONE, 1, "Atmospheres", DIR_STD) 'atm
            ' The description still reads "Bars Absolute", but the entry belongs to the
            ' differential family. Only the name "bar" is a key.
            .AddUnitType("bar", UNIT_OPTION_NONE, 1, "Bars Absolute", DIR_STD) 'bar
            .AddUnitType("dyn/cm2", UNIT_OPTION_METRIC, 1, "Dynes per Square Centimeter", DIR_STD)
            .AddUnitType("ft. H2O std.", UNIT_OPTION_ENG, 1, "Feet of Water Column", DIR_STD) 'ft. H2O at 4 C.
            .AddUnitType("in. H2O std.", UNIT_OPTION_ENG, 1, "Inches of Water Column", DIR_STD) 'in. H2O at 4 C.
            .AddUnitType("in. Hg", UNIT_OPTION_ENG, 1, "Inches of Mercury", DIR_STD) 'in. Hg at 0 C.
            .AddUnitType("kg/cm2", UNIT_OPTION_METRIC, 1, "Kilograms per Square Centimeter", DIR_STD) 'kg/cm2
            .AddUnitType("kPa", UNIT_OPTION_METRIC, 1, "Kilopascals", DIR_STD) 'KPa
            .AddUnitType("mm H2O std.", UNIT_OPTION_METRIC, 1, "Milimeters of Water Column", DIR_STD) 'mm H2O at 4 C.
            .AddUnitType("mm Hg", UNIT_OPTION_METRIC, 1, "Milimeters of Mercury", DIR_STD) 'mm Hg at 0 C.
            .AddUnitType("MPa", UNIT_OPTION_METRIC, 1, "Magapascals", DIR_STD) 'MPa
            .AddUnitType("Pascals", UNIT_OPTION_METRIC, 1, "Pascals", DIR_STD) 'Pa
            .AddUnitType("psfd", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot Differential", DIR_STD) 'psfd
            .AddUnitType("psid", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch Differential", DIR_STD) 'psid
            ' The base "psid" exists only in this family and is also the -1 default. The metric
            ' default "MPa" is shared in name with the pressure families.
            .BaseUnit = "psid"

            .SetDefaultUnitType("psid", -1)
            .SetDefaultUnitType("MPa", UNIT_OPTION_METRIC)
        End With

        'add units for pressure absolute
        With CodeBase.UnitFamily(UNIT_TYPE_PRES_ABS)
            ' The pressure absolute family keeps status 1, unlike the differential family above.
            ' Its list matches the differential list, except that "psfa" and "psia" take the place
            ' of "psfd" and "psid".
            .FamilyName = "Pressure Absolute Units"
            .AddUnitType("atm", UNIT_OPTION_NONE, 1, "Atmospheres", DIR_STD) 'atm
            .AddUnitType("bar", UNIT_OPTION_NONE, 1, "Bars Absolute", DIR_STD)
            .AddUnitType("dyn/cm2", UNIT_OPTION_METRIC, 1, "Dynes per Square Centimeter", DIR_STD)
            .AddUnitType("ft. H2O std.", UNIT_OPTION_ENG, 1, "Feet of Water Column", DIR_STD) 'ft. H2O at 4 C.
            .AddUnitType("in. H2O std.", UNIT_OPTION_ENG, 1, "Inches of Water Column", DIR_STD) 'in. H2O at 4 C.
            .AddUnitType("in. Hg", UNIT_OPTION_ENG, 1, "Inches of Mercury", DIR_STD) 'in. Hg at 0 C.
            .AddUnitType("kg/cm2", UNIT_OPTION_METRIC, 1, "Kilograms per Square Centimeter", DIR_STD) 'kg/cm2
            .AddUnitType("kPa", UNIT_OPTION_METRIC, 1, "Kilopascals", DIR_STD) 'KPa
            .AddUnitType("mm H2O std.", UNIT_OPTION_METRIC, 1, "Milimeters of Water Column", DIR_STD) 'mm H2O at 4 C.
            .AddUnitType("mm Hg", UNIT_OPTION_METRIC, 1, "Milimeters of Mercury", DIR_STD) 'mm Hg at 0 C.
            .AddUnitType("MPa", UNIT_OPTION_METRIC, 1, "Magapascals", DIR_STD) 'MPa
            .AddUnitType("Pascals", UNIT_OPTION_METRIC, 1, "Pascals", DIR_STD) 'Pa
            .AddUnitType("psfa", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot Absolute", DIR_STD) 'psfa
            .AddUnitType("psia", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch Absolute", DIR_STD) 'psia
            ' The base is "psia", the same string the general pressure family uses as its base,
            ' but it is held in a separate object.
            .BaseUnit = "psia"

            .SetDefaultUnitType("psia", -1)
            .SetDefaultUnitType("MPa", UNIT_OPTION_METRIC)
        End With

        'add units for pressure gradient
        With CodeBase.UnitFamily(UNIT_TYPE_DP_DL)
            ' The pressure gradient family pairs kPa, MPa, Pascals, psf and psi with per-meter,
            ' per-100-meter, per-foot, per-100-foot or per-inch lengths. The "100" forms are
            ' distinct names, not scale options on one unit.
            .FamilyStatus = 0
            .FamilyName = "Pressure Gradient Units"
            .AddUnitType("kPa/m", UNIT_OPTION_METRIC, 1, "Kilopascals per Meter of Pipe", DIR_STD) 'KPa / m
            .AddUnitType("kPa/100 m", UNIT_OPTION_METRIC, 1, "Kilopascals per 100 Meters of Pipe", DIR_STD) 'KPa / 100 m
            .AddUnitType("MPa/m", UNIT_OPTION_METRIC, 1, "Megapascals per Meter of Pipe", DIR_STD) 'MPa / m
            .AddUnitType("MPa/100 m", UNIT_OPTION_METRIC, 1, "Megapascals per 100 Meters of Pipe", DIR_STD) 'MPa / 100 m
            .AddUnitType("Pascals/m", UNIT_OPTION_METRIC, 1, "Pascals per Meter of Pipe", DIR_STD) 'Pa / m
            .AddUnitType("Pascals/100 m", UNIT_OPTION_METRIC, 1, "Pascals per 100 Meters of Pipe", DIR_STD) 'Pa / 100 m
            .AddUnitType("psf/ft", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot per Foot of Pipe", DIR_STD) 'psf / ft
            .AddUnitType("psf/100 ft", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot per 100 Feet of Pipe", DIR_STD) 'psf / 100 ft
            .AddUnitType("psf/in", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot per Inch of Pipe", DIR_STD) 'psf / in
            .AddUnitType("psi/ft", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch per Foot of Pipe", DIR_STD) 'psi / ft
            .AddUnitType("psi/100 ft", UNIT_OPTION_ENG, 1, "Pounds Force per Square Inch per 100 Feet of Pipe", DIR_STD) 'psi / 100 ft
            .AddUnitType("psi/in", UNIT_OPTION_ENG, 1, "Pounds Force per Square Foot Inch Inch of Pipe", DIR_STD) 'psi / in
            ' The base "psi/ft" is per single foot, while the -1 default on the next lines is
            ' "psi/100 ft". These are two different entries in the list above.
            .BaseUnit = "psi/ft"

            .SetDefaultUnitType("psi/100 ft", -1)
            ' The metric default "kPa/m" is per single meter, even though the English default is
            ' per 100 feet.
            .SetDefaultUnitType("kPa/m", UNIT_OPTION_METRIC)
        End With

        'add units for heat flux
        With CodeBase.UnitFamily(UNIT_TYPE_HEAT_FLUX)
            ' The heat flux family covers Btu rates per square foot or inch, two lbf entries, kJ
            ' per hour per area, and the watt, kilowatt and megawatt per area units.
            .FamilyStatus = 0
            .FamilyName = "Heat Flux Units"
            .AddUnitType("Btu/hr-ft2", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour per Square Foot", DIR_STD) 'Btu/hr-ft2
            .AddUnitType("Btu/hr-in2", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour per Square Inch", DIR_STD) 'Btu/hr-in2
            .AddUnitType("Btu/s-ft2", UNIT_OPTION_ENG, 1, "British Thermal Units per Second per Square Foot", DIR_STD) 'Btu/s-ft2
            .AddUnitType("Btu/s-in2", UNIT_OPTION_ENG, 1, "British Thermal Units per Second per Square Inch", DIR_STD) 'Btu/s-in2
            .AddUnitType("lbf/s-ft", UNIT_OPTION_ENG, 1, "Pounds Force per Second per Square Foot", DIR_STD) 'lbf/s-ft
            .AddUnitType("lbf/s-in", UNIT_OPTION_ENG, 1, "Pounds Force per Second per Square Inch", DIR_STD) 'lbf/s-in
            .AddUnitType("kJ/hr-cm2", UNIT_OPTION_METRIC, 1, "Kilojoules per Hour per Square Centimeter", DIR_STD) 'kJ/hr-cm2
            .AddUnitType("kJ/hr-m2", UNIT_OPTION_METRIC, 1, "Kilojoules per Hour per Square Meter", DIR_STD) 'kJ/hr-m2
            .AddUnitType("kW/cm2", UNIT_OPTION_METRIC, 1, "Kilowatts per Square Centimeter", DIR_STD) 'kW/cm2
            .AddUnitType("kW/m2", UNIT_OPTION_METRIC, 1, "Kilowatts per Square Meter", DIR_STD) 'kW/m2
            .AddUnitType("MW/cm2", UNIT_OPTION_METRIC, 1, "Megawatts per Square Centimeter", DIR_STD) 'MW/cm2
            .AddUnitType("MW/m2", UNIT_OPTION_METRIC, 1, "Megawatts per Square Meter", DIR_STD) 'MW/m2
            .AddUnitType("W/cm2", UNIT_OPTION_METRIC, 1, "Watts per Square Centimeter", DIR_STD) 'W/cm2
            .AddUnitType("W/m2", UNIT_OPTION_METRIC, 1, "Watts per Square Meter", DIR_STD) 'W/m2
            ' The base and the -1 default are both "Btu/s-ft2". The metric default is "kW/m2".
            .BaseUnit = "Btu/s-ft2"

            .SetDefaultUnitType("Btu/s-ft2", -1)
            .SetDefaultUnitType("kW/m2", UNIT_OPTION_METRIC)
        End With

        'add units for conductivity/thermal resistance
        With CodeBase.UnitFamily(UNIT_TYPE_CONDUCTIVITY)
            ' The conductivity family keeps status 1 from the opening loop. Its base "Btu/hr-ft-R"
            ' is also its -1 default.
            .FamilyName = "Conductivity Units"
            .AddUnitType("Btu/hr-ft-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour per Foot per Degree Rankine", DIR_STD) 'Btu/hr-ft-R
            .AddUnitType("Btu/s-ft-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Second per Foot per Degree Rankine", DIR_STD) 'Btu/s-ft-R
            .AddUnitType("Btu-in/s-ft2-R", UNIT_OPTION_ENG, 1, "British Thermal Units Inch per Second per Square Foot per Degree Rankine", DIR_STD) 'Btu-in/s-ft2-R
            ' The key is "cal/s-cm-K". Only this literal is matched, not the order of terms
            ' written in the trailing comment.
            .AddUnitType("cal/s-cm-K", UNIT_OPTION_METRIC, 1, "Calories per Second per Centimeter per Degree Kelvin", DIR_STD) 'cal/cm-K-s
            .AddUnitType("lbf/hr-R", UNIT_OPTION_ENG, 1, "Pound Force per Hour per Degree Rankine", DIR_STD) 'lbf/hr-R
            .AddUnitType("lbf/s-R", UNIT_OPTION_ENG, 1, "Pound Force per Second per Degree Rankine", DIR_STD) 'lbf/s-R
            .AddUnitType("kW/m-K", UNIT_OPTION_METRIC, 1, "Kilowatts per mMeter per Degree Kelvin", DIR_STD) 'kW/m-K
            .AddUnitType("W/m-K", UNIT_OPTION_METRIC, 1, "Watts per Meter per Degree Kelvin", DIR_STD) 'W/m-K
            .BaseUnit = "Btu/hr-ft-R"

            .SetDefaultUnitType("Btu/hr-ft-R", -1)
            .SetDefaultUnitType("W/m-K", UNIT_OPTION_METRIC)
        End With

        'add units for specific heat
        With CodeBase.UnitFamily(UNIT_TYPE_SPEC_HEAT)
            ' The specific heat family keeps status 1, while the entropy family next has the same
            ' four names, base and defaults but is set to status 0. The two are separate objects,
            ' so editing one list leaves the other unchanged.
            .FamilyName = "Specific Heat Units"
            .AddUnitType("Btu/lbm-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Pound Mass per Degree Rankine", DIR_STD) 'Btu/lbm-R
            .AddUnitType("cal/g-K", UNIT_OPTION_METRIC, 1, "Calories per Gram per Degree Kelvin", DIR_STD) 'cal/gK
            .AddUnitType("ft-lbf/lbm-R", UNIT_OPTION_ENG, 1, "Foot Pound Force per Pound Mass per Degree Rankine", DIR_STD) 'ft-lbf/lbm R
            .AddUnitType("kJ/kg-K", UNIT_OPTION_METRIC, 1, "Kilojoules per kilogram per Degree Kelvin", DIR_STD) 'kJ/kg-K
            .BaseUnit = "Btu/lbm-R"

            .SetDefaultUnitType("Btu/lbm-R", -1)
            .SetDefaultUnitType("kJ/kg-K", UNIT_OPTION_METRIC)
        End With

        'add units for Entropy
        With CodeBase.UnitFamily(UNIT_TYPE_ENTROPY)
            ' Entropy repeats the specific heat units exactly. Any change to one list has to be
            ' repeated by hand if both should stay the same.
            .FamilyStatus = 0
            .FamilyName = "Entropy Units"
            .AddUnitType("Btu/lbm-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Pound Mass per Degree Rankine", DIR_STD) 'Btu/lbm-R
            .AddUnitType("cal/g-K", UNIT_OPTION_METRIC, 1, "Calories per Gram per Degree Kelvin", DIR_STD) 'cal/gK
            .AddUnitType("ft-lbf/lbm-R", UNIT_OPTION_ENG, 1, "Foot Pound Force per Pound Mass per Degree Rankine", DIR_STD) 'ft-lbf/lbm R
            .AddUnitType("kJ/kg-K", UNIT_OPTION_METRIC, 1, "Kilojoules per kilogram per Degree Kelvin", DIR_STD) 'kJ/kg-K
            .BaseUnit = "Btu/lbm-R"

            .SetDefaultUnitType("Btu/lbm-R", -1)
            .SetDefaultUnitType("kJ/kg-K", UNIT_OPTION_METRIC)
        End With

        'add units for convection coefficient
        With CodeBase.UnitFamily(UNIT_TYPE_CONV_COEFF)
            ' The convection coefficient family has two English and two metric entries. The base
            ' is "Btu/hr-ft2-R" and the metric default is "W/m2-K".
            .FamilyStatus = 0
            .FamilyName = "Convection Coefficient Units"
            .AddUnitType("Btu/hr-ft2-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour per Square Foot per Degree Rankine", DIR_STD) 'Btu/hr-ft2-R
            .AddUnitType("Btu/s-ft2-R", UNIT_OPTION_ENG, 1, "British Thermal Units per Second per Square Foot per Degree Rankine", DIR_STD) 'Btu/s-ft2-R
            .AddUnitType("kW/m2-K", UNIT_OPTION_METRIC, 1, "Kilowatts per Square Meter per Degree Kelvin", DIR_STD) 'kW/m2-K
            .AddUnitType("W/m2-K", UNIT_OPTION_METRIC, 1, "Watts per Square Meter per Degree Kelvin", DIR_STD) 'W/m2-K
            .BaseUnit = "Btu/hr-ft2-R"

            .SetDefaultUnitType("Btu/hr-ft2-R", -1)
            .SetDefaultUnitType("W/m2-K", UNIT_OPTION_METRIC)
        End With

        'add units for resistance coefficient
        With CodeBase.UnitFamily(UNIT_TYPE_RESIST_COEFF)
            .FamilyStatus = 0
            ' The resistance family lists hr2, min2 and sec2 numerators, each over cm5, ft5, in5
            ' and m5. That gives twelve names, grouped by time unit rather than by length.
            .FamilyName = "Resistance Units"
            .AddUnitType("hr2/cm5", UNIT_OPTION_METRIC, 1, "Hours Squared per Centimeters to the Fifth", DIR_STD)
            .AddUnitType("hr2/ft5", UNIT_OPTION_ENG, 1, "Hours Squared per Feet to the Fifth", DIR_STD) 'hr2/ft5 = 1/1943.07 * sec2/ft5
            .AddUnitType("hr2/in5", UNIT_OPTION_ENG, 1, "Hours Squared per Inches to the Fifth", DIR_STD) 'hr2/in5 = 1/587852 * sec2/ft5
            .AddUnitType("hr2/m5", UNIT_OPTION_METRIC, 1, "Hours Squared per Meters to the Fifth", DIR_STD) 'hr2/m5 = 1/129.32 * sec2/m5
            .AddUnitType("min2/cm5", UNIT_OPTION_METRIC, 1, "Minutes Squared per Centimeters to the Fifth", DIR_STD)
            .AddUnitType("min2/ft5", UNIT_OPTION_ENG, 1, "Minutes Squared per Feet to the Fifth", DIR_STD) 'min2/ft5 = 1/32.3846 sec2/ft5
            .AddUnitType("min2/in5", UNIT_OPTION_ENG, 1, "Minutes Squared per Inches to the Fifth", DIR_STD) 'min2/in5 = 1/9797.54 * sec2/ft5
            .AddUnitType("min2/m5", UNIT_OPTION_METRIC, 1, "Minutes Squared per Meters to the Fifth", DIR_STD) 'min2/m5 = 1/2.1553 sec2/m5
            .AddUnitType("sec2/cm5", UNIT_OPTION_METRIC, 1, "Seconds Squared per Centimeters to the Fifth", DIR_STD)
            .AddUnitType("sec2/ft5", UNIT_OPTION_ENG, 1, "Seconds Squared per Feet to the Fifth", DIR_STD)
            .AddUnitType("sec2/in5", UNIT_OPTION_ENG, 1, "Seconds Squared per Inches to the Fifth", DIR_STD) 'sec2/in5 = 1/ 163.292 sec2/ft5 'needs care
            .AddUnitType("sec2/m5", UNIT_OPTION_METRIC, 1, "Seconds Squared per Meters to the Fifth", DIR_STD) 'sec2/m5 = 1/ 22.4135 sec2/ft5
            ' The base is "sec2/ft5", and the same name is the -1 default. The metric default is
            ' "sec2/m5".
            .BaseUnit = "sec2/ft5"

            .SetDefaultUnitType("sec2/ft5", -1)
            .SetDefaultUnitType("sec2/m5", UNIT_OPTION_METRIC)
        End With

        'add units for Viscosity, dynamic
        'Reference: abs viscosity = kinematic viscosity *density
        'Pa-sec                         N-sec/m2                        kg/m3
        'lbf-sec/ft2                    lbf-sec/ft2             dimensionless
        With CodeBase.UnitFamily(UNIT_TYPE_VISCOSITY)
            ' The viscosity family keeps status 1. "centipoise" and "poise" are tagged
            ' UNIT_OPTION_NONE, while the lbf-, lbm-, kg- and Pa-based entries carry English or
            ' metric tags.
            .FamilyName = "Viscosity Units"
            .AddUnitType("centipoise", UNIT_OPTION_NONE, 1, "Centipoise", DIR_STD) 'cP
            .AddUnitType("kg/sec-cm", UNIT_OPTION_METRIC, 1, "Kilograms per Second per Centimeter", DIR_STD) 'kg/sec-cm
            .AddUnitType("kg/sec-m", UNIT_OPTION_METRIC, 1, "Kilograms per Second per Meter", DIR_STD) 'kg/sec-m
            .AddUnitType("kg/sec-mm", UNIT_OPTION_METRIC, 1, "Kilograms per Second per millimeter", DIR_STD) 'kg/sec-mm
            .AddUnitType("lbf-hr/ft2", UNIT_OPTION_ENG, 1, "Pound Force Hour per Square Foot", DIR_STD) 'lbf-hr/ft2
            .AddUnitType("lbf-hr/in2", UNIT_OPTION_ENG, 1, "Pound Force Hour per Square Inch", DIR_STD) 'lbf-hr/in2
            .AddUnitType("lbf-s/ft2", UNIT_OPTION_ENG, 1, "Pound Force Second per Square Foot", DIR_STD) 'lbf-s/ft2
            .AddUnitType("lbf-s/in2", UNIT_OPTION_ENG, 1, "Pound Force Second per Square Inch", DIR_STD) 'lbf-s/in2
            .AddUnitType("lbm/hr-ft", UNIT_OPTION_ENG, 1, "Pound Mass per Hour per Foot", DIR_STD) 'lbm/hr-ft
            .AddUnitType("lbm/hr-in", UNIT_OPTION_ENG, 1, "Pound Mass per Hour per Inch", DIR_STD) 'lbm/hr-in
            ' The key is "lbm/s-ft", which is the string the base below must match, not the "sec"
            ' spelling in the trailing comment.
            .AddUnitType("lbm/s-ft", UNIT_OPTION_ENG, 1, "Pound Mass per Second per Foot", DIR_STD) 'lbm/sec-ft
            .AddUnitType("lbm/s-in", UNIT_OPTION_ENG, 1, "Pound Mass per Second per Inch", DIR_STD) 'lbm/sec-in
            .AddUnitType("Pa-sec", UNIT_OPTION_METRIC, 1, "Pascal Seconds", DIR_STD) 'Pa-sec
            .AddUnitType("poise", UNIT_OPTION_NONE, 1, "Poise", DIR_STD) 'poise

            ' The base is "lbm/s-ft", but the -1 default below is "lbm/hr-ft". The metric default
            ' is "kg/sec-m".
            .BaseUnit = "lbm/s-ft"

            .SetDefaultUnitType("lbm/hr-ft", -1)
            .SetDefaultUnitType("kg/sec-m", UNIT_OPTION_METRIC)
        End With


        'add units for kinematic viscosity
        'Reference: abs viscosity = kinematic viscosity * density
        'Pa-sec                         N-sec/m2                        kg/m3
        'lbf-sec/ft2                    lbf-sec/ft2             dimensionless
        With CodeBase.UnitFamily(UNIT_TYPE_KINE_VISC)
            ' The kinematic viscosity block keeps status 1 and assigns no BaseUnit. This family is
            ' left with whatever BaseUnit a new CUnitFamily starts with.
            .FamilyName = "Kinematic Viscosity Units"
            .AddUnitType("m2/sec", UNIT_OPTION_METRIC, 1, "Square Meters per Second", DIR_STD)
            .AddUnitType("m2/min", UNIT_OPTION_METRIC, 1, "Square Meters per Minute", DIR_STD)
            .AddUnitType("m2/hr", UNIT_OPTION_METRIC, 1, "Square Meters per Hour", DIR_STD)
            .AddUnitType("cm2/sec", UNIT_OPTION_METRIC, 1, "Square Centimeters per Second", DIR_STD)
            .AddUnitType("cm2/min", UNIT_OPTION_METRIC, 1, "Square Centimeters per Minute", DIR_STD)
            .AddUnitType("cm2/hr", UNIT_OPTION_METRIC, 1, "Square Centimeters per Hour", DIR_STD)
            .AddUnitType("ft2/sec", UNIT_OPTION_ENG, 1, "Square Feet per Second", DIR_STD)
            .AddUnitType("ft2/min", UNIT_OPTION_ENG, 1, "Square Feet per Minute", DIR_STD)
            .AddUnitType("ft2/hr", UNIT_OPTION_ENG, 1, "Square Feet per Hour", DIR_STD)
            .AddUnitType("in2/sec", UNIT_OPTION_ENG, 1, "Square Inches per Second", DIR_STD)
            .AddUnitType("in2/min", UNIT_OPTION_ENG, 1, "Square Inches per Minute", DIR_STD)
            .AddUnitType("in2/hr", UNIT_OPTION_ENG, 1, "Square Inches per Hour", DIR_STD)
            ' "centistokes" and "stokes" are tagged UNIT_OPTION_NONE. The area-per-time entries
            ' above carry metric or English tags.
            .AddUnitType("centistokes", UNIT_OPTION_NONE, 1, "Centitokes", DIR_STD)
            .AddUnitType("stokes", UNIT_OPTION_NONE, 1, "Stokes", DIR_STD)

            ' Both default calls name "centistokes", so the -1 default and the metric default
            ' point at the same entry.
            .SetDefaultUnitType("centistokes", -1)
            .SetDefaultUnitType("centistokes", UNIT_OPTION_METRIC)
        End With


        'add units for currency
        With CodeBase.UnitFamily(UNIT_TYPE_CURRENCY)
            ' The currency family has a single entry, which serves as the base and both defaults
            ' at once.
            .FamilyStatus = 0
            .FamilyName = "Monetary Units"
            .AddUnitType("U.S. Dollars", UNIT_OPTION_NONE, 1, "U.S. Dollars", DIR_STD) 'dollars
            .BaseUnit = "U.S. Dollars"

            .SetDefaultUnitType("U.S. Dollars", -1)
            .SetDefaultUnitType("U.S. Dollars", UNIT_OPTION_METRIC)
        End With

        'add unit for enthalpy
        With CodeBase.UnitFamily(UNIT_TYPE_ENTHALPY)
            ' The enthalpy family keeps status 1. Internal energy below adds the same three names,
            ' base and defaults but sets status 0, and the two live at separate indices.
            .FamilyName = "Enthalpy Units"
            .AddUnitType("Btu/lbm", UNIT_OPTION_ENG, 1, "British Thermal Units per Pound Mass", DIR_STD) 'Btu/lbm
            .AddUnitType("ft-lbf/lbm", UNIT_OPTION_ENG, 1, "Foot Pound Force per Pound Mass", DIR_STD) 'ft-lbf/lbm
            .AddUnitType("kJ/kg", UNIT_OPTION_METRIC, 1, "Kilojoule per Kilogram", DIR_STD) 'kJ/kg
            .BaseUnit = "Btu/lbm"

            .SetDefaultUnitType("Btu/lbm", -1)
            .SetDefaultUnitType("kJ/kg", UNIT_OPTION_METRIC)
        End With

        'add unit for internal energy
        With CodeBase.UnitFamily(UNIT_TYPE_U)
            ' The internal energy list matches enthalpy exactly. A change to one list has no
            ' effect on the other.
            .FamilyStatus = 0
            .FamilyName = "Internal Energy Units"
            .AddUnitType("Btu/lbm", UNIT_OPTION_ENG, 1, "British Thermal Units per Pound Mass", DIR_STD) 'Btu/lbm
            .AddUnitType("ft-lbf/lbm", UNIT_OPTION_ENG, 1, "Foot Pound Force per Pound Mass", DIR_STD) 'ft-lbf/lbm
            .AddUnitType("kJ/kg", UNIT_OPTION_METRIC, 1, "Kilojoule per Kilogram", DIR_STD) 'kJ/kg
            .BaseUnit = "Btu/lbm"

            .SetDefaultUnitType("Btu/lbm", -1)
            .SetDefaultUnitType("kJ/kg", UNIT_OPTION_METRIC)
        End With

        'add units for percent/fractional
        With CodeBase.UnitFamily(UNIT_TYPE_PERCENT)
            ' The percent family keeps status 1 and holds two entries, both tagged
            ' UNIT_OPTION_NONE.
            .FamilyName = "Percent/Fractional Units"
            .AddUnitType("Percent", UNIT_OPTION_NONE, 1, "Percent", DIR_STD)
            .AddUnitType("Decimal", UNIT_OPTION_NONE, 1, "Decimal", DIR_STD)
            ' The base is "Decimal", while both defaults below name "Percent". The default
            ' therefore differs from the base here.
            .BaseUnit = "Decimal"

            .SetDefaultUnitType("Percent", -1)
            .SetDefaultUnitType("Percent", UNIT_OPTION_METRIC)
        End With

        'add unit for thermal resistance
        With CodeBase.UnitFamily(UNIT_TYPE_THERM_RES)
            ' The thermal resistance family has hour and second forms per Btu on the English side,
            ' and K per kW or W on the metric side.
            .FamilyStatus = 0
            .FamilyName = "Thermal Resistance Units"
            .AddUnitType("hr-R/Btu", UNIT_OPTION_ENG, 1, "Hour Degree Rankine per British Thermal Unit", DIR_STD) 'hr-R/Btu
            .AddUnitType("s-R/Btu", UNIT_OPTION_ENG, 1, "Second Degree Rankine per British Thermal Unit", DIR_STD) 's-R/Btu
            .AddUnitType("K/kW", UNIT_OPTION_METRIC, 1, "Degree Kelvin per Kilowatt", DIR_STD) 'K/kW
            .AddUnitType("K/W", UNIT_OPTION_METRIC, 1, "Degree Kelvin per Watt", DIR_STD) 'K/W
            ' The base and the -1 default are "hr-R/Btu". The metric default is "K/W", not "K/kW".
            .BaseUnit = "hr-R/Btu"

            .SetDefaultUnitType("hr-R/Btu", -1)
            .SetDefaultUnitType("K/W", UNIT_OPTION_METRIC)
        End With
        'add units for Time
        With CodeBase.UnitFamily(UNIT_TYPE_TIME)
            ' Every time unit is tagged UNIT_OPTION_NONE, so no entry in this family carries an
            ' English or metric tag.
            .FamilyStatus = 0
            .FamilyName = "Time Units"

            .AddUnitType("days", UNIT_OPTION_NONE, 1, "Days", DIR_STD)
            .AddUnitType("hours", UNIT_OPTION_NONE, 1, "Hours", DIR_STD)
            .AddUnitType("minutes", UNIT_OPTION_NONE, 1, "Minutes", DIR_STD)
            .AddUnitType("seconds", UNIT_OPTION_NONE, 1, "Seconds", DIR_STD)
            .AddUnitType("years", UNIT_OPTION_NONE, 1, "Years", DIR_STD)

            ' The base is "hours", but both defaults below name "years". The default differs from
            ' the base.
            .BaseUnit = "hours"

            .SetDefaultUnitType("years", -1)
            .SetDefaultUnitType("years", UNIT_OPTION_METRIC)
        End With

        'add units for Heat Rate
        With CodeBase.UnitFamily(UNIT_TYPE_HEAT_RATE)
            ' The heat rate family repeats the power list name for name in its own object. Its
            ' FamilyName is "Heat Rate" with no "Units" suffix, unlike the other families.
            .FamilyStatus = 0
            .FamilyName = "Heat Rate"
            .AddUnitType("Btu/day", UNIT_OPTION_ENG, 1, "British Thermal Units per Day", DIR_STD)
            .AddUnitType("Btu/hr", UNIT_OPTION_ENG, 1, "British Thermal Units per Hour", DIR_STD)
            .AddUnitType("Btu/min", UNIT_OPTION_ENG, 1, "British Thermal Units per Minute", DIR_STD)
            .AddUnitType("Btu/s", UNIT_OPTION_ENG, 1, "British Thermal Units per Second", DIR_STD)
            .AddUnitType("cal/day", UNIT_OPTION_METRIC, 1, "Calories per Day", DIR_STD)
            .AddUnitType("cal/hr", UNIT_OPTION_METRIC, 1, "Calories per Hour", DIR_STD)
            .AddUnitType("cal/min", UNIT_OPTION_METRIC, 1, "Calories per Minute", DIR_STD)
            .AddUnitType("cal/s", UNIT_OPTION_METRIC, 1, "Calories per Second", DIR_STD)
            .AddUnitType("ft-lbf/day", UNIT_OPTION_ENG, 1, "Foot Pound Force per Day", DIR_STD)
            .AddUnitType("ft-lbf/hr", UNIT_OPTION_ENG, 1, "Foot Pound Force per Hour", DIR_STD)
            .AddUnitType("ft-lbf/min", UNIT_OPTION_ENG, 1, "Foot Pound Force per Minute", DIR_STD)
            .AddUnitType("ft-lbf/s", UNIT_OPTION_ENG, 1, "Foot Pound Force per Second", DIR_STD)
            .AddUnitType("hp", UNIT_OPTION_ENG, 1, "Horsepower", DIR_STD) 'hp
            .AddUnitType("kcal/day", UNIT_OPTION_METRIC, 1, "Kilocalories per Day", DIR_STD)
            .AddUnitType("kcal/hr", UNIT_OPTION_METRIC, 1, "Kilocalories per Hour", DIR_STD)
            .AddUnitType("kcal/min", UNIT_OPTION_METRIC, 1, "Kilocalories per Minute", DIR_STD)
            .AddUnitType("kcal/s", UNIT_OPTION_METRIC, 1, "Kilocalories per Second", DIR_STD)
            .AddUnitType("kJ/day", UNIT_OPTION_METRIC, 1, "Kilojoules per Day", DIR_STD)
            .AddUnitType("kJ/hr", UNIT_OPTION_METRIC, 1, "Kilojoules per Hour", DIR_STD)
            .AddUnitType("kW", UNIT_OPTION_METRIC, 1, "Kilowatts", DIR_STD) 'kw
            .AddUnitType("MW", UNIT_OPTION_METRIC, 1, "Megawatts", DIR_STD) 'Mw
            .AddUnitType("W", UNIT_OPTION_METRIC, 1, "Watts", DIR_STD) 'w
            .BaseUnit = "Btu/s"

            ' Unlike the power family, whose -1 default is "hp", this family uses its base "Btu/s"
            ' as the -1 default. The metric default "kW" is the same in both.
            .SetDefaultUnitType("Btu/s", -1)
            .SetDefaultUnitType("kW", UNIT_OPTION_METRIC)
        End With

        'add units for temperature differential
        'except for the deg F and deg R, which differ
        With CodeBase.UnitFamily(UNIT_TYPE_TEMP_DIFF)
            ' The temperature differential family keeps status 1 and uses the same four names,
            ' base and defaults as the temperature family, in a separate object.
            .FamilyName = "Temperature Differential Units"
            .AddUnitType("deg. C", UNIT_OPTION_METRIC, 1, "Degrees Celsius", DIR_STD) 'C
            .AddUnitType("deg. F", UNIT_OPTION_ENG, 1, "Degrees F", DIR_STD) 'F
            .AddUnitType("deg. K", UNIT_OPTION_METRIC, 1, "Degrees Kelvin", DIR_STD) 'K
            .AddUnitType("deg. R", UNIT_OPTION_ENG, 1, "Degrees Rankine", DIR_STD) 'R
            .BaseUnit = "deg. F"

            .SetDefaultUnitType("deg. F", -1)
            .SetDefaultUnitType("deg. C", UNIT_OPTION_METRIC)
        End With

        'add units for weight per length
        With CodeBase.UnitFamily(UNIT_TYPE_WT_PER_LENGTH)
            ' The weight per length family has two metric and two English entries. The base is
            ' "lbm/ft", which is also the -1 default.
            .FamilyStatus = 0
            .FamilyName = "Weight per Length Units"

            .AddUnitType("kg/cm", UNIT_OPTION_METRIC, 1, "Kilograms per centimeter", DIR_STD)
            .AddUnitType("kg/m", UNIT_OPTION_METRIC, 1, "Kilograms per meter", DIR_STD)
            .AddUnitType("lbm/ft", UNIT_OPTION_ENG, 1, "Pounds mass per foot", DIR_STD)
            .AddUnitType("lbm/in", UNIT_OPTION_ENG, 1, "Pounds mass per inch", DIR_STD)

            .BaseUnit = "lbm/ft"

            .SetDefaultUnitType("lbm/ft", -1)
            .SetDefaultUnitType("kg/m", UNIT_OPTION_METRIC)
        End With


        'add units for mass
        With CodeBase.UnitFamily(UNIT_TYPE_MASS)
            ' The mass family tags "m-ton" as metric and "ton" as English. "lbm" is both the base
            ' and the -1 default.
            .FamilyStatus = 0
            .FamilyName = "Mass Units"

            .AddUnitType("g", UNIT_OPTION_METRIC, 1, "Grams", DIR_STD)
            .AddUnitType("kg", UNIT_OPTION_METRIC, 1, "Kilograms", DIR_STD)
            .AddUnitType("lbm", UNIT_OPTION_ENG, 1, "Pounds mass", DIR_STD)
            .AddUnitType("m-ton", UNIT_OPTION_METRIC, 1, "Metric Tons", DIR_STD)
            .AddUnitType("ton", UNIT_OPTION_ENG, 1, "Tons", DIR_STD)

            .BaseUnit = "lbm"

            .SetDefaultUnitType("lbm", -1)
            .SetDefaultUnitType("kg", UNIT_OPTION_METRIC)
        End With

        'add units for energy
        'kg-m2/s2 =	N-sec2/kg	N-m	 lbm -ft2/s2
        'Btu = 778.6 lbm-ft2/s2 = 778.6 lbf-ft

        'hp-hr	kW-hr	g-cal 	kg-cal 	joule (N-m)	kJ	MJ	Btu 	ft-lbf
        'hp-hr =	1	1.339	641180	3026400	2684520	2684.5		2552000
        '                0.7457	2511	1.98E+06	1.98E+06	1.98		1980
        'g-cal = 0.0000016	0.000001558	1	0.001	4.184	0.004184		0.003968
        'kg-cal =	0.00000165	0.001558	1000	1	4184	4.184	0.004187	3.968
        'joule (N-m) =	0.000000372	0.0003606	0.2388459	0.0002389	1	0.001	1.00E-06	0.0009484
        'kJ = 	0.000372	0.3606058	238.8459	0.2388459	1000	1	0.001	0.948448
        'MJ =	0.37212	360.6058	238845.9	238.8459	1000000	1000	1	948.4475
        'Btu =	0.0003927	0.3511283	251.9958	0.2519958	1054.984	1.054984	0.001055	1
        'ft-lbf	0.0000005	0.000378	0.3011894	0.000301	1.355817	0.001356	1.36E-06	1.29E-03

        'for combination units
        '1 hp-hr = 2.684*106 joule
        'Note: 1 Btu = 778.17 ft-lbf


        With CodeBase.UnitFamily(UNIT_TYPE_ENERGY)
            ' The energy block sets FamilyName before FamilyStatus, the reverse of the other
            ' blocks. Both are assigned before any unit is added.
            .FamilyName = "Energy Units"
            .FamilyStatus = 0
            .AddUnitType("Btu", UNIT_OPTION_ENG, 1, "British Thermal Units", DIR_STD) 'Btu
            .AddUnitType("cal", UNIT_OPTION_METRIC, 1, "Calories", DIR_STD) 'cal
            .AddUnitType("hp-hr", UNIT_OPTION_ENG, 1, "Horsepower hours", DIR_STD)
            .AddUnitType("kcal", UNIT_OPTION_METRIC, 1, "Kilocalories", DIR_STD) 'kcal
            .AddUnitType("kJ", UNIT_OPTION_METRIC, 1, "Kilojoules", DIR_STD) 'kJ
            ' "kW-hr", "MW-hr" and "W-hr" are tagged UNIT_OPTION_NONE. The other energy units
            ' carry English or metric tags.
            .AddUnitType("kW-hr", UNIT_OPTION_NONE, 1, "Kilowatt hours", DIR_STD) 'kW-hr
            .AddUnitType("MJ", UNIT_OPTION_METRIC, 1, "Megajoules", DIR_STD) 'megajoules
            .AddUnitType("MW-hr", UNIT_OPTION_NONE, 1, "Megawatt hours", DIR_STD)
            .AddUnitType("W-hr", UNIT_OPTION_NONE, 1, "Watt hours", DIR_STD) 'w-hr

            ' The base is "kW-hr", and the same name is passed to both default calls.
            .BaseUnit = "kW-hr"

            .SetDefaultUnitType("kW-hr", -1)
            .SetDefaultUnitType("kW-hr", UNIT_OPTION_METRIC)
        End With

        With CodeBase.UnitFamily(UNIT_TYPE_HEAD_GRADIENT)
            ' The head gradient family pairs feet or meters of head with one or 100 units of pipe
            ' length. The "100" forms are separate keys.
            .FamilyStatus = 0
            .FamilyName = "Head Gradient Units"
            .AddUnitType("ft/ft", UNIT_OPTION_ENG, 1, "Feet of head lost per foot of pipe", DIR_STD) 'ft/ft
            .AddUnitType("ft/100 ft", UNIT_OPTION_ENG, 1, "Feet of head lost per 100 feet of pipe length", DIR_STD) 'ft/100 ft
            .AddUnitType("m/m", UNIT_OPTION_METRIC, 1, "Meters of head lost per meter of pipe", DIR_STD) 'm/m
            .AddUnitType("m/100 m", UNIT_OPTION_METRIC, 1, "Meters of head lost per 100 meters of pipe length", DIR_STD) 'm/100 m

            ' The base is "ft/100 ft", which is also the -1 default. The metric default is "m/100
            ' m".
            .BaseUnit = "ft/100 ft"

            .SetDefaultUnitType("ft/100 ft", -1)
            .SetDefaultUnitType("m/100 m", UNIT_OPTION_METRIC)
        End With
        'Valve Cv
        With CodeBase.UnitFamily(UNIT_TYPE_VALVE_CV)
            ' The Valve Cv family holds one unit, tagged UNIT_OPTION_NONE.
            .FamilyStatus = 0
            .FamilyName = "Valve Cv Units"
            .AddUnitType("gpm/psid^0.5", UNIT_OPTION_NONE, 1, "Valve liquid Cv in gallons per minute per square root of psid", DIR_STD) 'gpm/tddsr



            ' The single entry is used as the base and for both default calls. Any second Cv unit
            ' added to this family would need its own AddUnitType call before it could be named as
            ' a default.
            .BaseUnit = "gpm/psid^0.5"

            .SetDefaultUnitType("gpm/psid^0.5", -1) 'coefficient is different for theee two  systems
            .SetDefaultUnitType("gpm/psid^0.5", UNIT_OPTION_METRIC)
        End With

        'add unit for specific volume
        'v=ft3/lbm
        'm3/kg, ft3/lbm, ft3/slug, cm3/gm, m3/gm, l/gm
        With CodeBase.UnitFamily(UNIT_TYPE_SPECIFIC_VOLUME)
            ' The specific volume family keeps status 1 and assigns no BaseUnit. Its defaults are
            ' "ft3/lbm" for -1 and "m3/kg" for metric.
            .FamilyName = "Specific Volume Units"
            .AddUnitType("cm3/gram", UNIT_OPTION_METRIC, 1, "Cubic Centimeters per Gram", DIR_STD)
            .AddUnitType("liter/gram", UNIT_OPTION_METRIC, 1, "Liters per Gram", DIR_STD)
            .AddUnitType("cm3/kg", UNIT_OPTION_METRIC, 1, "Cubic Centimeters per Kilogram", DIR_STD)
            .AddUnitType("liter/kg", UNIT_OPTION_METRIC, 1, "Liters per Kilogram", DIR_STD)
            .AddUnitType("m3/kg", UNIT_OPTION_METRIC, 1, "Cubic Meters per Kilogram", DIR_STD)
            .AddUnitType("ft3/lbm", UNIT_OPTION_ENG, 1, "Cubic Feet per Pound Mass", DIR_STD)
            .AddUnitType("gal/lbm", UNIT_OPTION_ENG, 1, "Gallons per Pound Mass", DIR_STD)
            .AddUnitType("in3/lbm", UNIT_OPTION_ENG, 1, "Cubic Inches per Pound Mass", DIR_STD)
            ' "ft3/slug" is tagged English alongside the lbm-based entries. It is the only
            ' specific volume name measured per slug.
            .AddUnitType("ft3/slug", UNIT_OPTION_ENG, 1, "Cubic Feet per Slug", DIR_STD)

            .SetDefaultUnitType("ft3/lbm", -1)
            .SetDefaultUnitType("m3/kg", UNIT_OPTION_METRIC)
        End With


        'surface tension, m  = N/m, dyn/cm
        With CodeBase.UnitFamily(UNIT_TYPE_SURFAC_TENS)
            ' The surface tension family keeps status 1 and assigns no BaseUnit. "dyn/cm" is
            ' tagged UNIT_OPTION_NONE and is passed to both default calls.
            .FamilyName = "Surface Tension Units"
            .AddUnitType("dyn/cm", UNIT_OPTION_NONE, 1, "Dynes per Centimeter", DIR_STD)
            .AddUnitType("N/m", UNIT_OPTION_METRIC, 1, "Newtons per Meter", DIR_STD)
            .AddUnitType("N/cm", UNIT_OPTION_METRIC, 1, "Newtons per Centimeter", DIR_STD)
            .AddUnitType("lbf/ft", UNIT_OPTION_ENG, 1, "Pounds Force per Foot", DIR_STD)
            .AddUnitType("lbf/in", UNIT_OPTION_ENG, 1, "Pounds Force per Inch", DIR_STD)

            .SetDefaultUnitType("dyn/cm", -1)
            .SetDefaultUnitType("dyn/cm", UNIT_OPTION_METRIC)
        End With

        'add units for Beta
        With CodeBase.UnitFamily(UNIT_TYPE_BETA)
            ' The beta family keeps status 1 and assigns no BaseUnit. Its entries are reciprocal
            ' temperature units.
            .FamilyName = "Beta Units"
            ' "1/deg. C" and "1/deg. F" pass 0 as the flag, while "1/deg. K" and "1/deg. R" pass
            ' 1.
            .AddUnitType("1/deg. C", UNIT_OPTION_METRIC, 0, "1/Degrees Celsius", DIR_STD)
            .AddUnitType("1/deg. F", UNIT_OPTION_ENG, 0, "1/Degrees F", DIR_STD)
            .AddUnitType("1/deg. K", UNIT_OPTION_METRIC, 1, "1/Degrees Kelvin", DIR_STD)
            .AddUnitType("1/deg. R", UNIT_OPTION_ENG, 1, "1/Degrees Rankine", DIR_STD)

            ' Both defaults name entries that pass 1 as the flag: "1/deg. R" for -1 and "1/deg. K"
            ' for metric.
            .SetDefaultUnitType("1/deg. R", -1)
            .SetDefaultUnitType("1/deg. K", UNIT_OPTION_METRIC)
        End With


    End Sub
End Module
