/*
 * Maps the Gantt layout part of a project XML document onto objects through JAXB annotations,
 * nested as Project, Layouts, GanttLayout, Bars, Bar and BarPoint to mirror the element tree. Each
 * class uses field access, so JAXB reads and writes the annotated fields directly when
 * unmarshalling or marshalling. The get and set methods serve code that consumes the parsed model.
 * Scalar settings are held as strings, boxed Integers or UUIDs, with null meaning the attribute
 * was absent. Repeated children sit in lists that the getters create on first access, so a Bars or
 * Bar read without children still hands callers an empty list rather than null.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using IKVM.Attributes;
using IKVM.Runtime;
using jakarta.xml.bind.annotation;
using jakarta.xml.bind.annotation.adapters;
using org.mpxj.phoenix.schema.phoenix5;

namespace org.mpxj.phoenix.schema.phoenix5
{
    [XmlAccessorType(XmlAccessType.FIELD)]
    [XmlType(Name="", PropOrder=new string[] {"settings", "storepoints", "layouts", "filters"})]
    [XmlRootElement(Name="project")]
    public partial class Project : java.lang.Object
    {
        [XmlAccessorType(XmlAccessType.FIELD)]
        [XmlType(Name="", PropOrder=new string[] {"ganttLayout", "networkLayout"})]
        public partial class Layouts : java.lang.Object
        {
            [XmlAccessorType(XmlAccessType.FIELD)]
            [XmlType(Name="", PropOrder=new string[] {"dateFormat", "pageLayout", "currency", "timescale", "bars", "codeOptions", "sort", "columns", "comparisons"})]
            public partial class GanttLayout : java.lang.Object
            {
                // Returns the Bars child as stored, or null when the layout had no bars element
                // and none has been set. Unlike the list getters further down, nothing is created
                // here, so callers must check for null before walking into getBar().
                [LineNumberTable(2573)]
                public virtual Project.Layouts.GanttLayout.Bars getBars()
                { 
                    return bars;
                }
                
                // Replaces the Bars reference outright, with no copy taken, so later edits made
                // through the caller's object show up here too. Passing null detaches the child,
                // and JAXB leaves a null child element out of marshalled output rather than
                // writing it empty.
                [LineNumberTable(new byte[] { 157, 8, 130, 104 })]
                public virtual void setBars(Project.Layouts.GanttLayout.Bars value)
                { 
                    bars = value;
                }
                
                // Same null-when-absent contract as getBars: codeOptions, sort, columns and
                // comparisons are plain references with no lazy creation, so each may be null on a
                // layout read from a sparse document.
                [LineNumberTable(2599)]
                public virtual Project.Layouts.GanttLayout.CodeOptions getCodeOptions()
                { 
                    return codeOptions;
                }
                
                // Stores the given reference as is; null is accepted and simply clears the child.
                [LineNumberTable(new byte[] { 157, 1, 66, 104 })]
                public virtual void setCodeOptions(Project.Layouts.GanttLayout.CodeOptions value)
                { 
                    codeOptions = value;
                }
                
                // The PropOrder on GanttLayout fixes where sort is written among its siblings,
                // after codeOptions and before columns, whatever order the setters were called in.
                [LineNumberTable(2625)]
                public virtual Project.Layouts.GanttLayout.Sort getSort()
                { 
                    return sort;
                }
                
                [LineNumberTable(new byte[] { 156, 251, 130, 104 })]
                public virtual void setSort(Project.Layouts.GanttLayout.Sort value)
                { 
                    sort = value;
                }
                
                // Returns the columns child or null. What the columns contain is held entirely by
                // the Columns object, not by fields of this layout.
                [LineNumberTable(2651)]
                public virtual Project.Layouts.GanttLayout.Columns getColumns()
                { 
                    return columns;
                }
                
                [LineNumberTable(new byte[] { 156, 244, 66, 104 })]
                public virtual void setColumns(Project.Layouts.GanttLayout.Columns value)
                { 
                    columns = value;
                }
                
                // comparisons is last in PropOrder, so when marshalled it is written after every
                // other child element of the layout.
                [LineNumberTable(2677)]
                public virtual Project.Layouts.GanttLayout.Comparisons getComparisons()
                { 
                    return comparisons;
                }
                
                [LineNumberTable(new byte[] { 156, 238, 130, 104 })]
                public virtual void setComparisons(Project.Layouts.GanttLayout.Comparisons value)
                { 
                    comparisons = value;
                }
                
                // activeStorepoint is not in PropOrder, so it is not one of the ordered child
                // elements. It is held as a string rather than a UUID like uuid and baseline, so
                // callers get the text unchanged and must match it themselves.
                [LineNumberTable(2703)]
                public virtual string getActiveStorepoint()
                { 
                    return activeStorepoint;
                }
                
                [LineNumberTable(new byte[] { 156, 231, 66, 104 })]
                public virtual void setActiveStorepoint(string value)
                { 
                    activeStorepoint = value;
                }
                
                // Flag-like settings such as autoRowSizing are kept as raw strings. No parsing or
                // validation happens here, so callers that want a boolean must interpret the text
                // and handle null for an absent value.
                [LineNumberTable(2729)]
                public virtual string getAutoRowSizing()
                { 
                    return autoRowSizing;
                }
                
                [LineNumberTable(new byte[] { 156, 225, 130, 104 })]
                public virtual void setAutoRowSizing(string value)
                { 
                    autoRowSizing = value;
                }
                
                // Stores a java.util.UUID object rather than its text. Null is accepted and clears
                // the stored baseline.
                [LineNumberTable(new byte[] { 156, 218, 66, 104 })]
                public virtual void setBaseline(global::java.util.UUID value)
                { 
                    baseline = value;
                }
                
                // The critical* settings from here through criticalityMethod are independent
                // fields. Setting one never changes another, so conflicting combinations are not
                // caught at this level.
                [LineNumberTable(2781)]
                public virtual string getCriticalBarOutlines()
                { 
                    return criticalBarOutlines;
                }
                
                [LineNumberTable(new byte[] { 156, 212, 130, 104 })]
                public virtual void setCriticalBarOutlines(string value)
                { 
                    criticalBarOutlines = value;
                }
                
                [LineNumberTable(2807)]
                public virtual string getCriticalBars()
                { 
                    return criticalBars;
                }
                
                [LineNumberTable(new byte[] { 156, 205, 66, 104 })]
                public virtual void setCriticalBars(string value)
                { 
                    criticalBars = value;
                }
                
                // Colours are kept as the raw attribute string. No format is checked, so any text
                // round-trips and callers must parse it themselves.
                [LineNumberTable(2833)]
                public virtual string getCriticalColor()
                { 
                    return criticalColor;
                }
                
                [LineNumberTable(new byte[] { 156, 199, 130, 104 })]
                public virtual void setCriticalColor(string value)
                { 
                    criticalColor = value;
                }
                
                [LineNumberTable(2859)]
                public virtual string getCriticalMilestones()
                { 
                    return criticalMilestones;
                }
                
                [LineNumberTable(new byte[] { 156, 192, 66, 104 })]
                public virtual void setCriticalMilestones(string value)
                { 
                    criticalMilestones = value;
                }
                
                [LineNumberTable(2885)]
                public virtual string getCriticalRelationships()
                { 
                    return criticalRelationships;
                }
                
                [LineNumberTable(new byte[] { 156, 186, 130, 104 })]
                public virtual void setCriticalRelationships(string value)
                { 
                    criticalRelationships = value;
                }
                
                [LineNumberTable(2911)]
                public virtual string getCriticalTasks()
                { 
                    return criticalTasks;
                }
                
                [LineNumberTable(new byte[] { 156, 179, 66, 104 })]
                public virtual void setCriticalTasks(string value)
                { 
                    criticalTasks = value;
                }
                
                // criticalThreshold is a boxed Integer so that an absent value stays null instead
                // of collapsing to zero. Calling intValue() on a null result throws, so check it
                // first.
                [LineNumberTable(2937)]
                public virtual global::java.lang.Integer getCriticalThreshold()
                { 
                    return criticalThreshold;
                }
                
                [LineNumberTable(new byte[] { 156, 173, 130, 104 })]
                public virtual void setCriticalThreshold(global::java.lang.Integer value)
                { 
                    criticalThreshold = value;
                }
                
                // Stored independently of criticalThreshold; nothing in this class ties the chosen
                // method to whether the threshold is consulted.
                [LineNumberTable(2963)]
                public virtual string getCriticalityMethod()
                { 
                    return criticalityMethod;
                }
                
                [LineNumberTable(new byte[] { 156, 166, 66, 104 })]
                public virtual void setCriticalityMethod(string value)
                { 
                    criticalityMethod = value;
                }
                
                // customRowSize follows the same boxed-Integer rule as criticalThreshold: null
                // means not set, which is distinct from an explicit 0.
                [LineNumberTable(2989)]
                public virtual global::java.lang.Integer getCustomRowSize()
                { 
                    return customRowSize;
                }
                
                [LineNumberTable(new byte[] { 156, 160, 130, 104 })]
                public virtual void setCustomRowSize(global::java.lang.Integer value)
                { 
                    customRowSize = value;
                }
                
                [LineNumberTable(3015)]
                public virtual string getGroupHeadings()
                { 
                    return groupHeadings;
                }
                
                [LineNumberTable(new byte[] { 156, 153, 66, 104 })]
                public virtual void setGroupHeadings(string value)
                { 
                    groupHeadings = value;
                }
                
                [LineNumberTable(3041)]
                public virtual string getGroupSummaryCells()
                { 
                    return groupSummaryCells;
                }
                
                [LineNumberTable(new byte[] { 156, 147, 130, 104 })]
                public virtual void setGroupSummaryCells(string value)
                { 
                    groupSummaryCells = value;
                }
                
                // GanttLayout and Bar each carry their own name field. This one belongs to the
                // layout, and changing it does not touch any bar's name.
                [LineNumberTable(3067)]
                public virtual string getName()
                { 
                    return name;
                }
                
                [LineNumberTable(new byte[] { 156, 140, 66, 104 })]
                public virtual void setName(string value)
                { 
                    name = value;
                }
                
                // rowBackground, rowFont, rowForeground and rowGridLinesColor are plain string
                // pass-throughs with no defaults, so an unset value reads back as null.
                [LineNumberTable(3093)]
                public virtual string getRowBackground()
                { 
                    return rowBackground;
                }
                
                [LineNumberTable(new byte[] { 156, 134, 130, 104 })]
                public virtual void setRowBackground(string value)
                { 
                    rowBackground = value;
                }
                
                [LineNumberTable(3119)]
                public virtual string getRowFont()
                { 
                    return rowFont;
                }
                
                [LineNumberTable(new byte[] { 156, 127, 66, 104 })]
                public virtual void setRowFont(string value)
                { 
                    rowFont = value;
                }
                
                [LineNumberTable(3145)]
                public virtual string getRowForeground()
                { 
                    return rowForeground;
                }
                
                [LineNumberTable(new byte[] { 156, 121, 130, 104 })]
                public virtual void setRowForeground(string value)
                { 
                    rowForeground = value;
                }
                
                [LineNumberTable(3171)]
                public virtual string getRowGridLinesColor()
                { 
                    return rowGridLinesColor;
                }
                
                [LineNumberTable(new byte[] { 156, 114, 66, 104 })]
                public virtual void setRowGridLinesColor(string value)
                { 
                    rowGridLinesColor = value;
                }
                
                // The show* switches are separate strings. For example, showOnlyCritical can be
                // set while showRelationships stays null, and the model accepts any such
                // combination.
                [LineNumberTable(3197)]
                public virtual string getShowNondrivingRelationships()
                { 
                    return showNondrivingRelationships;
                }
                
                [LineNumberTable(new byte[] { 156, 108, 130, 104 })]
                public virtual void setShowNondrivingRelationships(string value)
                { 
                    showNondrivingRelationships = value;
                }
                
                [LineNumberTable(3223)]
                public virtual string getShowOnlyCritical()
                { 
                    return showOnlyCritical;
                }
                
                [LineNumberTable(new byte[] { 156, 101, 66, 104 })]
                public virtual void setShowOnlyCritical(string value)
                { 
                    showOnlyCritical = value;
                }
                
                [LineNumberTable(3249)]
                public virtual string getShowRelationships()
                { 
                    return showRelationships;
                }
                
                [LineNumberTable(new byte[] { 156, 95, 130, 104 })]
                public virtual void setShowRelationships(string value)
                { 
                    showRelationships = value;
                }
                
                [LineNumberTable(3275)]
                public virtual string getShowRetainedLogicRelationships()
                { 
                    return showRetainedLogicRelationships;
                }
                
                [LineNumberTable(new byte[] { 156, 88, 66, 104 })]
                public virtual void setShowRetainedLogicRelationships(string value)
                { 
                    showRetainedLogicRelationships = value;
                }
                
                [LineNumberTable(3301)]
                public virtual string getTrackNewest()
                { 
                    return trackNewest;
                }
                
                [LineNumberTable(new byte[] { 156, 82, 130, 104 })]
                public virtual void setTrackNewest(string value)
                { 
                    trackNewest = value;
                }
                
                // uuid is an object reference, so comparing two layouts' identifiers needs
                // equals(), not reference equality.
                [LineNumberTable(3327)]
                public virtual global::java.util.UUID getUuid()
                { 
                    return uuid;
                }
                
                [LineNumberTable(new byte[] { 156, 75, 66, 104 })]
                public virtual void setUuid(global::java.util.UUID value)
                { 
                    uuid = value;
                }
                
                [LineNumberTable(3353)]
                public virtual string getWorkRemaining()
                { 
                    return workRemaining;
                }
                
                [LineNumberTable(new byte[] { 156, 69, 130, 104 })]
                public virtual void setWorkRemaining(string value)
                { 
                    workRemaining = value;
                }
                
                [XmlAccessorType(XmlAccessType.FIELD)]
                [XmlType(Name="", PropOrder=new string[] {"bar"})]
                public partial class Bars : java.lang.Object
                {
                    // Holds the repeated bar children in document order. Required=true marks the
                    // element as required in the binding, but in memory the list can still be null
                    // or empty.
                    [Signature("Ljava/util/List<Lorg/mpxj/phoenix/schema/phoenix5/Project$Layouts$GanttLayout$Bars$Bar;>;")]
                    [XmlElement(Required=true)]
                    protected internal global::java.util.List bar;
                    
                    // JAXB calls this no-argument constructor to create an instance before filling
                    // its fields. The list stays null until JAXB adds a bar or getBar() is called.
                    [LineNumberTable(3428)]
                    public Bars()
                    {
                    }
                    
                    // Lazily creates the list so callers never receive null. The result is the
                    // live backing list, so adding or removing through it is how bars are changed,
                    // and those changes are what gets marshalled.
                    [Signature("()Ljava/util/List<Lorg/mpxj/phoenix/schema/phoenix5/Project$Layouts$GanttLayout$Bars$Bar;>;")]
                    [LineNumberTable(new byte[] { 156, 46, 98, 140, 140 })]
                    public virtual global::java.util.List getBar()
                    { 
                        // A Bars built with the constructor, or read from an element with no bar
                        // children, reaches here with a null field.
                        if (bar == null)
                        {
                            // Assigning to the field before returning means later calls return the
                            // same list. For example, getBar().add(x) followed by getBar().size()
                            // gives 1, not 0.
                            bar = new java.util.ArrayList();
                        }
                        return bar;
                    }
                    
                    [XmlAccessorType(XmlAccessType.FIELD)]
                    [XmlType(Name="", PropOrder=new string[] {"barPoint"})]
                    public partial class Bar : java.lang.Object
                    {
                        // Holds this bar's bar_point children in document order. The XML element
                        // name is bar_point even though the field is barPoint.
                        [Signature("Ljava/util/List<Lorg/mpxj/phoenix/schema/phoenix5/Project$Layouts$GanttLayout$Bars$Bar$BarPoint;>;")]
                        [XmlElement(Name="bar_point", Required=true)]
                        protected internal global::java.util.List barPoint;
                        // The brush and colour attributes from here down map snake_case attribute
                        // names onto camelCase fields. An attribute missing from the element
                        // leaves its field null.
                        [XmlAttribute(Name="brush_background_color")]
                        protected internal string brushBackgroundColor;
                        [XmlAttribute(Name="brush_foreground_color")]
                        protected internal string brushForegroundColor;
                        [XmlAttribute(Name="brush_hatch")]
                        protected internal string brushHatch;
                        [XmlAttribute(Name="brush_style")]
                        protected internal string brushStyle;
                        // colorOverrides text is stored verbatim; its structure is not interpreted
                        // anywhere in this class.
                        [XmlAttribute(Name="color_overrides")]
                        protected internal string colorOverrides;
                        // comparisonTemplate is kept as plain text, independent of the layout's
                        // comparisons child.
                        [XmlAttribute(Name="comparison_template")]
                        protected internal string comparisonTemplate;
                        // Instead of raw text, this attribute passes through Adapter4 on both read
                        // and write, so the model carries a UUID object. A null field causes the
                        // attribute to be omitted.
                        [XmlAttribute(Name="filter_uuid")]
                        [XmlJavaTypeAdapter(typeof(Adapter4))]
                        protected internal global::java.util.UUID filterUuid;
                        // height is converted through Adapter2 and declared as schema type int.
                        // The boxed Integer keeps an absent attribute (null) distinct from a
                        // height of 0.
                        [XmlAttribute(Name="height")]
                        [XmlJavaTypeAdapter(typeof(Adapter2))]
                        [XmlSchemaType(Name="int")]
                        protected internal global::java.lang.Integer height;
                        [XmlAttribute(Name="name")]
                        protected internal string name;
                        // row uses the same adapter and schema type as height, so both read back
                        // as an Integer or null.
                        [XmlAttribute(Name="row")]
                        [XmlJavaTypeAdapter(typeof(Adapter2))]
                        [XmlSchemaType(Name="int")]
                        protected internal global::java.lang.Integer row;
                        // storepointFilter is a string, unlike filterUuid, so no conversion is
                        // applied to it.
                        [XmlAttribute(Name="storepoint_filter")]
                        protected internal string storepointFilter;
                        [XmlAttribute(Name="style")]
                        protected internal string style;
                        // visible is kept as a string, not a boolean, so callers decide what
                        // counts as visible and how to treat null.
                        [XmlAttribute(Name="visible")]
                        protected internal string visible;
                        
                        // JAXB creates each bar through this constructor. Fields start null, and
                        // getBarPoint() fills the list on demand.
                        [LineNumberTable(3513)]
                        public Bar()
                        {
                        }
                        
                        // Same lazy pattern as Bars.getBar(): the first call allocates and later
                        // calls return that same live list. Bar points are added with
                        // getBarPoint().add(point).
                        [Signature("()Ljava/util/List<Lorg/mpxj/phoenix/schema/phoenix5/Project$Layouts$GanttLayout$Bars$Bar$BarPoint;>;")]
                        [LineNumberTable(new byte[] { 156, 22, 162, 140, 140 })]
                        public virtual global::java.util.List getBarPoint()
                        { 
                            // The field is null here when the bar element had no bar_point
                            // children or the Bar was built in code.
                            if (barPoint == null)
                            {
                                barPoint = new java.util.ArrayList();
                            }
                            // Returning the field itself rather than a copy is what lets callers'
                            // edits reach the marshalled output.
                            return barPoint;
                        }
                        
                        [LineNumberTable(3572)]
                        public virtual string getBrushBackgroundColor()
                        { 
                            return brushBackgroundColor;
                        }
                        
                        [LineNumberTable(new byte[] { 156, 14, 98, 104 })]
                        public virtual void setBrushBackgroundColor(string value)
                        { 
                            brushBackgroundColor = value;
                        }
                        
                        [LineNumberTable(3598)]
                        public virtual string getBrushForegroundColor()
                        { 
                            return brushForegroundColor;
                        }
                        
                        [LineNumberTable(new byte[] { 156, 8, 162, 104 })]
                        public virtual void setBrushForegroundColor(string value)
                        { 
                            brushForegroundColor = value;
                        }
                        
                        [LineNumberTable(3624)]
                        public virtual string getBrushHatch()
                        { 
                            return brushHatch;
                        }
                        
                        [LineNumberTable(new byte[] { 156, 1, 98, 104 })]
                        public virtual void setBrushHatch(string value)
                        { 
                            brushHatch = value;
                        }
                        
                        [LineNumberTable(3650)]
                        public virtual string getBrushStyle()
                        { 
                            return brushStyle;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 251, 162, 104 })]
                        public virtual void setBrushStyle(string value)
                        { 
                            brushStyle = value;
                        }
                        
                        [LineNumberTable(3676)]
                        public virtual string getColorOverrides()
                        { 
                            return colorOverrides;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 244, 98, 104 })]
                        public virtual void setColorOverrides(string value)
                        { 
                            colorOverrides = value;
                        }
                        
                        [LineNumberTable(3702)]
                        public virtual string getComparisonTemplate()
                        { 
                            return comparisonTemplate;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 238, 162, 104 })]
                        public virtual void setComparisonTemplate(string value)
                        { 
                            comparisonTemplate = value;
                        }
                        
                        // Returns the UUID converted from filter_uuid, or null when the attribute
                        // was absent. Only the identifier is held here, not a reference to any
                        // filter object.
                        [LineNumberTable(3728)]
                        public virtual global::java.util.UUID getFilterUuid()
                        { 
                            return filterUuid;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 231, 98, 104 })]
                        public virtual void setFilterUuid(global::java.util.UUID value)
                        { 
                            filterUuid = value;
                        }
                        
                        // Null means the height attribute was absent, so callers need their own
                        // default before doing arithmetic with the value.
                        [LineNumberTable(3754)]
                        public virtual global::java.lang.Integer getHeight()
                        { 
                            return height;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 225, 162, 104 })]
                        public virtual void setHeight(global::java.lang.Integer value)
                        { 
                            height = value;
                        }
                        
                        [LineNumberTable(3780)]
                        public virtual string getName()
                        { 
                            return name;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 218, 98, 104 })]
                        public virtual void setName(string value)
                        { 
                            name = value;
                        }
                        
                        // Same null rule as getHeight. row is not range-checked here, so negative
                        // or very large numbers pass straight through.
                        [LineNumberTable(3806)]
                        public virtual global::java.lang.Integer getRow()
                        { 
                            return row;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 212, 162, 104 })]
                        public virtual void setRow(global::java.lang.Integer value)
                        { 
                            row = value;
                        }
                        
                        [LineNumberTable(3832)]
                        public virtual string getStorepointFilter()
                        { 
                            return storepointFilter;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 205, 98, 104 })]
                        public virtual void setStorepointFilter(string value)
                        { 
                            storepointFilter = value;
                        }
                        
                        [LineNumberTable(3858)]
                        public virtual string getStyle()
                        { 
                            return style;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 199, 162, 104 })]
                        public virtual void setStyle(string value)
                        { 
                            style = value;
                        }
                        
                        // Returns the visible text exactly as read. For example, an element
                        // without the attribute yields null, not a false-like value.
                        [LineNumberTable(3884)]
                        public virtual string getVisible()
                        { 
                            return visible;
                        }
                        
                        [LineNumberTable(new byte[] { 155, 192, 98, 104 })]
                        public virtual void setVisible(string value)
                        { 
                            visible = value;
                        }
                        
                        [XmlAccessorType(XmlAccessType.FIELD)]
                        [XmlType(Name="")]
                        public partial class BarPoint : java.lang.Object
                        {
                            /// <summary>
                            /// BarPoint carries only attributes and no child elements, which is why
                            /// its XmlType gives no PropOrder.
                            /// </summary>
                            [XmlAttribute(Name="brush_color")]
                            protected internal string brushColor;
                            [XmlAttribute(Name="brush_style")]
                            protected internal string brushStyle;
                            [XmlAttribute(Name="color_overrides")]
                            protected internal string colorOverrides;
                            [XmlAttribute(Name="endpoint_style")]
                            protected internal string endpointStyle;
                            [XmlAttribute(Name="expression")]
                            protected internal string expression;
                            /// <summary>
                            /// relatable, like the other flag-like values here, stays raw text with
                            /// no boolean conversion.
                            /// </summary>
                            [XmlAttribute(Name="relatable")]
                            protected internal string relatable;
                            [XmlAttribute(Name="type")]
                            protected internal string type;
                            
                            /// <summary>
                            /// JAXB needs this constructor to instantiate each bar_point element
                            /// before setting its attribute fields.
                            /// </summary>
                            [LineNumberTable(3923)]
                            public BarPoint()
                            {
                            }
                            
                            /// <summary>
                            /// A point's brushColor and the enclosing Bar's brushBackgroundColor
                            /// and brushForegroundColor are separate fields on separate objects, so
                            /// setting one never changes the others.
                            /// </summary>
                            [LineNumberTable(3944)]
                            public virtual string getBrushColor()
                            { 
                                return brushColor;
                            }
                            
                            [LineNumberTable(new byte[] { 155, 177, 98, 104 })]
                            public virtual void setBrushColor(string value)
                            { 
                                brushColor = value;
                            }
                            
                            [LineNumberTable(3970)]
                            public virtual string getBrushStyle()
                            { 
                                return brushStyle;
                            }
                            
                            [LineNumberTable(new byte[] { 155, 171, 162, 104 })]
                            public virtual void setBrushStyle(string value)
                            { 
                                brushStyle = value;
                            }
                            
                            [LineNumberTable(3996)]
                            public virtual string getColorOverrides()
                            { 
                                return colorOverrides;
                            }
                            
                            [LineNumberTable(new byte[] { 155, 164, 98, 104 })]
                            public virtual void setColorOverrides(string value)
                            { 
                                colorOverrides = value;
                            }
                            
                            /// <summary>
                            /// endpointStyle is stored as given; no list of permitted values is
                            /// checked here.
                            /// </summary>
                            [LineNumberTable(4022)]
                            public virtual string getEndpointStyle()
                            { 
                                return endpointStyle;
                            }
                            
                            [LineNumberTable(new byte[] { 155, 158, 162, 104 })]
                            public virtual void setEndpointStyle(string value)
                            { 
                                endpointStyle = value;
                            }
                            
                            /// <summary>
                            /// expression is stored as uninterpreted text; nothing in this class
                            /// parses or evaluates it.
                            /// </summary>
                            [LineNumberTable(4048)]
                            public virtual string getExpression()
                            { 
                                return expression;
                            }
                            
                            [LineNumberTable(new byte[] { 155, 151, 98, 104 })]
                            public virtual void setExpression(string value)
                            { 
                                expression = value;
                            }
                            
                            /// <summary>
                            /// Returns relatable as raw text, or null when the attribute was absent
                            /// from the bar_point element.
                            /// </summary>
                            [LineNumberTable(4074)]
                            public virtual string getRelatable()
                            { 
                                return relatable;
                            }
                        }
                    }
                }
            }
        }
    }
}
