/*
 * Builds a sketch from a vector string, tags its areas with codes from a parallel additions array,
 * records each area's surface size by area number, and writes a rendered JPEG to disk. The
 * constructor does all setup: it creates a canvas only for a non-empty vector, copies display
 * options from a parameters object, loads the areas, gathers their error messages and fills the
 * size array. writeSketchJPG relies on that setup; it renders at the parameter size (800 by 600),
 * encodes into memory, then writes the bytes to a file named after the parcel id and reports
 * success as a boolean.
 */
using System;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.Text;

using Ixrolia.Maintain.Sketch;

namespace Ixrolia.Univers
{
    public class SketchImage
    {
        public String errorMessage
        {
            get
            {
                return errMsg;
            }
        }
        /// <summary>
        /// Holds area error messages and out-of-range area numbers; it stays empty when none were
        /// found.
        /// </summary>
        private String errMsg = "";

        /// <summary>
        /// Indexed by area number taken from the vector code, not by list position; null when the
        /// vector was empty, because allocation is skipped.
        /// </summary>
        public int[] areasizes
        {
            get
            {
                return AreaSizes;
            }
        }

        private SketchImageParameters imageParameters;
        private SketchCanvas sketch;
        private Image sketchImage;

        private int[] AreaSizes;
   
        /// <summary>
        /// When LCI is "R", each additions entry is split into four two-character codes; any other
        /// value assigns the whole entry as the lower code. additions needs an entry at every area
        /// number used below 15.
        /// </summary>
        public SketchImage(Routines uv,String LCI, String vectors, String[] additions)
        {
            //initialize fields
            sketch = null;
            sketchImage = null;

            //get image parameters
            imageParameters = new SketchImageParameters(vectors, 800, 600);            

            imageParameters.Legend = SketchImageParameters.LegendType.StandardLegend;   
                             
            //get sketch
            if(imageParameters.Vector != "")
            {
                // Without a vector the canvas stays null, and writeSketchJPG then returns false.
                sketch = new SketchCanvas();

                sketch.LabelController =  new LabelController( null,0,0,uv.z_data_path,null);

                sketch.UseColors = imageParameters.UseColors;

                sketch.ShowImageBorder = imageParameters.ShowImageBorder;
                sketch.ShowSurfaceAreas = imageParameters.ShowSurfaceAreas;
                sketch.ShowLineDimensions = imageParameters.ShowLineDimensions;
                sketch.ShowAreaOutlines = imageParameters.ShowAreaOutlines;
                sketch.GridUnits = imageParameters.GridUnits;                
                sketch.Legend = imageParameters.Legend;
                sketch.Labels = imageParameters.Labels;

                // Areas must be loaded before the error scan and size loop below, which both read
                // sketch.Areas.
                sketch.AddAreasFromVector(imageParameters.Vector);

                StringBuilder sb = new StringBuilder();
                foreach (Area a in sketch.Areas)
                {
                    if (a.ErrorMessage != "")
                    {
                        // Each message is followed by a space, so errMsg ends with one.
                        sb.Append(a.ErrorMessage + ' ');
                    }
                }
                if (sb.Length > 0)
                {
                    errMsg = sb.ToString();
                }

               // The array has 15 slots (indexes 0 to 14), and the guard below keeps j within them.
               AreaSizes = new int[15];
                // Only the first 15 areas in the list are examined; later ones get no size or
                // codes.
                for(int i=0; i<sketch.Areas.Count && i<15; i++)
                {
                    Area a = sketch.Areas[i];

                    if (a.VectorCode.Length > 1)
                    {
                        // The area number is the code after its first character; for example "A3"
                        // gives j = 3, so that area's size lands in AreaSizes[3] and it takes
                        // additions[3].
                        int j = Convert.ToInt32(a.VectorCode.Substring(1));
                        if(j < 15)
                        {
                            // The cast truncates the surface area toward zero.
                            AreaSizes[j] = (int)a.SurfaceArea;
                            if (LCI.Equals("R"))
                            {
                                // additions[j] needs at least eight characters here; "AABBCCDD"
                                // yields AA, BB, CC and DD, while a shorter entry makes Substring
                                // throw.
                                a.LowerCode = additions[j].Substring(0, 2);
                                a.FirstCode = additions[j].Substring(2, 2);
                                a.SecondCode = additions[j].Substring(4, 2);
                                a.ThirdCode = additions[j].Substring(6, 2);
                            }
                            else
                            {                    
                                 a.LowerCode = additions[j];
                            }
                        }
                        else
                        {
                            // Appended with no separator after any earlier text.
                            errMsg = errMsg + "Encountered an area number greater than 15: " + a.VectorCode;
                        }                        
                    }                   
                }
            }           
        }

        public bool writeSketchJPG(String path, String parid)
        {
            bool result = false;
            String fileExtension = "jpg";
            long quality = (long)100;

            MemoryStream iostream = new MemoryStream();
            ImageFormat imageType = ImageFormat.Jpeg;

            try 
           {
                if (sketch == null)
                {
                    return false;
                }
                // A new image is rendered on every call at the width and height set in the
                // constructor.
                sketchImage = sketch.CreateSketchImage(imageParameters.Width, imageParameters.Height);

                if (imageType == ImageFormat.Jpeg)
                {
                    //get codec
                    ImageCodecInfo jpgCodecInfo = null;
                    // If several codecs match, the last one found is kept.
                    foreach (ImageCodecInfo codec in ImageCodecInfo.GetImageDecoders())
                    {
                        if (codec.FormatID == imageType.Guid)
                        {
                            jpgCodecInfo = codec;
                        }
                    }

                    //init encoder parameters for quality
                    EncoderParameters encoderParams = new EncoderParameters();
                    encoderParams.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, quality);

                    //save image to stream
                    sketchImage.Save(iostream, jpgCodecInfo, encoderParams);
                }
                else
                {
                    sketchImage.Save(iostream, imageType);
                }

                //save stream image to file
                try
                {
                    // The trailing backslash makes path and parid form a file inside the folder,
                    // so "out" and "123" give "out\123.jpg".
                    if (path[path.Length - 1] != '\\')
                    {
                        path += '\\';
                    }
                    if (!Directory.Exists(path))
                    {
                        Directory.CreateDirectory(path);
                    }
                    String fileName = path + @parid + "." + fileExtension;

                    // FileMode.Create replaces any existing file of the same name.
                    BinaryWriter writer = new BinaryWriter(File.Open(fileName, FileMode.Create));
                    writer.Write(iostream.ToArray());
                    writer.Close();
                    result = true;
                }
                catch (Exception fileSaveEx)
                {
                    if (fileSaveEx is IOException || fileSaveEx is UnauthorizedAccessException)
                    {
                        return false;
                    }
                    else if (fileSaveEx is ArgumentException || fileSaveEx is PathTooLongException || fileSaveEx is NotSupportedException)
                    {
                        return false;
                    }
                    else
                    {
                        // Other exceptions reach the outer catch, which discards them, so result
                        // stays false.
                        throw;
                    }
                }

            }
            catch (Exception) {  }
            finally
            {
                // Runs on every exit, including the early returns, so the memory stream is always
                // closed.
                iostream.Close();
            }

            
         return result;
        }
    }
}
