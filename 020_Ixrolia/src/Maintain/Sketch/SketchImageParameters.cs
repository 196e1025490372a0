using System;

using System.Runtime.Serialization;

namespace Ixrolia.Maintain.Sketch
{
    /// <summary>
    /// Holds the source of a sketch and its drawing options; only one of apex file, vector string
    /// or parcel identifier is expected per instance.
    /// </summary>
    [DataContract]
    public class SketchImageParameters
    {
       public enum SketchTable
        {
            /// <summary>
            /// Generate a sketch image based on areas for all tables.
            /// </summary>
            All,

            /// <summary>
            /// Generate a sketch image based on areas for addn table.
            /// </summary>
            Addn,

            /// <summary>
            /// Generate a sketch image based on areas for oby table.
            /// </summary>
            Oby,

            /// <summary>
            /// Generate a sketch image based on areas for comintext table.
            /// </summary>
            Comintext,

            /// <summary>
            /// Generate a sketch image based on areas for comfeat table.
            /// </summary>
            Comfeat
        }

        
        /// <summary>
        /// This enum shadows System.Drawing.Imaging.ImageFormat inside this class.
        /// </summary>
        public enum ImageFormat { Jpeg, Png, Gif, Bmp, Tiff }

        public enum LegendType { NoLegend, StandardLegend, ExtendedLegend }

        /// <summary>
        /// Labeling options for sketch image.  NoLabels indicates no labels should be 
        /// used; StandardLabels indicates that standard comlvl codes should be used;
        /// OverrideLabels indicates that override label values should be used.
        /// </summary>
        public enum LabelType { 
            NoLabels, 
            StandardLabels,
            AreaCode,
            VectorCode,
            OverrideLabels
        }
        
        /// <summary>
        /// Methods that determine the type of label that appears on Line 0.
        /// </summary>
        public enum Line0LabelType
        {
            /// <summary>
            /// Main Building
            /// </summary>            
            Dflt,
            /// <summary>
            /// ex.  OUT00FLASA
            /// </summary>            
            Codes,
            /// <summary>
            /// ex.  One Story
            /// </summary>            
            Stories,
            /// <summary>
            /// ex.  1957 Single Family
            /// </summary>            
            Dwell            
        }

        /// <summary>
        /// Methods that determine the type of label that shows on comintext.
        /// </summary>
        public enum ComintextLabelType
        {
            Description,
            Line,
            Code,
            Detail
        }

      //--------------------------------------------------
        //you must define either an apex file sketch OR 
        //a sketch vector string OR a parcel identifier 
        //with tax year and card

        /// <summary>
        /// An apex sketch file.
        /// </summary>
        [DataMember]
        public readonly byte[] ApexSketchFile;

        /// <summary>
        /// A sketch vector string.
        /// </summary>
        [DataMember]
        public readonly string Vector = "";

        /// <summary>
        /// Jurisdiction code for parcel identifier.
        /// </summary>
        [DataMember]
        public readonly string Jur = "";

        /// <summary>
        /// Parid for parcel identifier.
        /// </summary>
        [DataMember]
        public readonly string Parid = "";
 
        /// <summary>
        /// Tax year (year) for parcel identifier.
        /// </summary>
        [DataMember]
        public readonly int Taxyr;

        /// <summary>
        /// Card# for parcel identifier or for apex sketch file.
        /// </summary>
        [DataMember]
        public readonly int Card;

        /// <summary>
        /// Defaults to -1, and none of the constructors shown set it.
        /// </summary>
        [DataMember]
        public int Line = -1;

        /// <summary>
        /// Set this property to specify which table should be used to
        /// generate the sketch.  The default is 'All', meaning that all
        /// available tables (addn, oby, comintext, comfeat)
        /// will be queried for area information.
        /// </summary>
        [DataMember]
        public SketchTable Table = SketchTable.All;

        //--------------------------------------------------        

        //optional specifications for image height and width

        [DataMember]
        protected int width;
        /// <summary>
        /// Width and height go through these setters in every constructor, so a zero or negative
        /// size throws ArgumentException at construction.
        /// </summary>
        public int Width 
        { 
            get
            {
                return width;
            }
            set
            {
                if (value <= 0)
                {
                    throw new ArgumentException("Sketch image width must be greater than 0.");
                }
                width = value;
            }
        }

        [DataMember]
        protected int height;
        public int Height
        {
            get
            {
                return height;
            }
            set
            {
                if (value <= 0)
                {
                    throw new ArgumentException("Sketch image height must be greater than 0.");
                }
                height = value;
            }
        }

        //--------------------------------------------------        
        //output options

       [DataMember]
        public ImageFormat ImageType = ImageFormat.Jpeg;        

        //--------------------------------------------------
        //labelling options


        /// <summary>
        /// Display colors in the sketch.  
        /// If false, then all areas are drawn in white, and selected areas are drawn red.
        /// By default, UseColors is set to true.
        /// </summary>
        [DataMember]
        public bool UseColors = true;

        /// <summary>
        /// Display a border around the image.
        /// By default, ShowImageBorder is set to true.
        /// </summary>
        [DataMember]
        public bool ShowImageBorder = true;       

        /// <summary>
        /// Display surface areas on all areas (that are large enough to display them).
        /// By default, ShowSurfaceAreas is set to true.
        /// </summary>
        [DataMember]
        public bool ShowSurfaceAreas = true;

        /// <summary>
        /// Display line dimensions on all area line work.
        /// By default, ShowLineDimensions is set to true.
        /// </summary>
        [DataMember]
        public bool ShowLineDimensions = true;

        /// <summary>
        /// Display line work for all areas.
        /// By default, ShowAreaOutlines is set to true.
        /// </summary>
        [DataMember]
        public bool ShowAreaOutlines = true;

        /// <summary>
        /// Specifies whether to include aedit labels with the current area label.
        /// By default, ShowAeditLabels is set to false.
        /// </summary>
        [DataMember]
        public bool ShowAeditLabels = false;

        /// <summary>
        /// Grid marks are placed every n units (where n = GridUnits)
        /// By default, GridUnits is set to 1.
        /// </summary>
        [DataMember]
        public int GridUnits = 1;


        /// <summary>
        /// Specifies whether and what kind of legend the image should contain.
        /// By default, LegendType is set to StandardLegend.
        /// </summary>
        [DataMember]
        public LegendType Legend = LegendType.StandardLegend; 

        /// <summary>
        /// Specifies the line 0 label value (Default, Codes, Stories, or Dwelling).
        /// By default, Line0Label is set to Dflt
        /// </summary>
        [DataMember]
        public Line0LabelType Line0Label = Line0LabelType.Dflt;

        /// <summary>
        /// Specifies the comintext label value (Description, Line #, Code, or Detail).
        /// By default, ComintextLabel is set to Description
        /// </summary>
        [DataMember]
        public ComintextLabelType ComintextLabel = ComintextLabelType.Description;
       
        //labels private field with public property is used to validate input
        [DataMember]
        private LabelType labels = LabelType.StandardLabels;
        /// <summary>
        /// With a non-empty Vector, StandardLabels and AreaCode are rejected; the field default
        /// StandardLabels is assigned directly, so it bypasses this check.
        /// </summary>
        public LabelType Labels 
        { 
            get
            {
                return labels;
            }
            set
            {
                // This check reads Vector as it is now, so it only applies after Vector has been
                // assigned.
                if (Vector != "")
                {
                    if (value == LabelType.StandardLabels || value == LabelType.AreaCode)
                    {
                        throw new ArgumentException("Standard and area code labels are not implemented for vector sketches.  When creating a vector sketch, use vector code labels, override labels, or no labels.");
                    }
                }
                labels = value;
            }
        }

        [DataMember]
        public string Line0LabelValue = "Main Building";
        
        //--------------------------------------------------


        /// <summary>
        /// Constructor for a sketch based on a vector string.
        /// </summary>
        /// <param name="vector">
        /// The sketch area vector string on which to base the Area collection.
        /// </param>
        /// <param name="width">
        /// The image width.
        /// </param>
        /// <param name="height">
        /// The image height.
        /// </param>
        public SketchImageParameters(string vector, int width, int height)
        {
            // Vector must be assigned before Labels below, so the label check sees the vector
            // sketch.
            this.Vector = vector;

            this.Width = width;
            this.Height = height;            

            // VectorCode is set explicitly because the StandardLabels default is not valid for a
            // vector sketch.
            this.Labels = LabelType.VectorCode;
        }

        /// <summary>
        /// Constructor for a sketch based on an apex sketch file.
        /// </summary>
        /// <param name="apexFile">
        /// The apex sketch based on which to extract sketch areas.
        /// </param>
        /// <param name="card">
        /// The card sketched in the apex sketch (which may contain many cards).
        /// </param>
        /// <param name="width">
        /// The image width.
        /// </param>
        /// <param name="height">
        /// The image height.
        /// </param>
        public SketchImageParameters(byte[] apexFile, int card , int width, int height)
        {
            // Vector keeps its empty default here, so the label check does not apply to apex
            // sketches.
            this.ApexSketchFile = apexFile;
            this.Card = card;
            this.Width = width;
            this.Height = height;            
        }

        /// <summary>
        /// Constructor for a sketch based on a parcel identifier.
        /// </summary>
        /// <param name="jur">
        /// Jurisdiction.
        /// </param>
        /// <param name="parid">
        /// Parid.
        /// </param>
        /// <param name="taxyr">
        /// Taxyr.
        /// </param>
        /// <param name="card">
        /// Card.
        /// </param>
        /// <param name="width">
        /// The image width.
        /// </param>
        /// <param name="height">
        /// The image height.
        /// </param>
        public SketchImageParameters(string jur, string parid, int taxyr, int card, int width, int height )
        {
            // Vector also stays empty here, so every label type is accepted.
            this.Jur = jur;
            this.Parid = parid;
            this.Taxyr = taxyr;
            this.Card = card;
            this.Width = width;
            this.Height = height;
        }
        
    }
}
