/*
 * Builds the text shown for a sketch area from its lower, first, second and third codes. The
 * constructor reads optional label settings from a config file and loads an XML table of addition
 * descriptions. GetLabel and GetDescription both go through GetAreaText, which looks each code up
 * in that table and joins the matches with "/" in an order set by AddnTopDown. When nothing
 * matches, or a measured label is too wide, it falls back to the area's vector code.
 */
using System;
using System.Xml;
using System.Drawing;
using System.Configuration;

namespace Ixrolia.Maintain.Sketch
{
  internal class LabelController
  {
    #region Data

    protected XmlDocument additionLabels;
    public bool ShowAeditLabels = true;
    public bool AddnTopDown = false;
    public string AeditDelimiter = "";
    public SketchImageParameters.Line0LabelType Line0Label;
    public string Line0LabelValue = "Main Building";
    public readonly string Jur;
    public readonly int Taxyr;

    #endregion

    #region Accessors

    public XmlDocument AdditionLabels
    {
      get { return additionLabels; }
    }

    #endregion

    #region Constructor

    public LabelController(string strJur, int nTaxyr, int nResmod, string strConnectString, string configFilePath)
    {
      Jur = strJur;
      Taxyr = nTaxyr;

      // An empty path skips every setting, so all options keep their field defaults.
      if (configFilePath != "")
      {
        System.Configuration.Configuration configMgr = ConfigurationManager.OpenExeConfiguration(configFilePath);

        if ((configMgr != null) && (configMgr.AppSettings != null))
        {
          if (configMgr.AppSettings.Settings["line0Label"] != null)
          {
            // An unrecognized value falls to default and leaves Line0Label unchanged.
            switch (configMgr.AppSettings.Settings["line0Label"].Value)
            {
              case "dflt":
                this.Line0Label = SketchImageParameters.Line0LabelType.Dflt;
                break;
              case "stories":
                this.Line0Label = SketchImageParameters.Line0LabelType.Stories;
                break;
              case "codes":
                this.Line0Label = SketchImageParameters.Line0LabelType.Codes;
                break;
              case "dwell":
                this.Line0Label = SketchImageParameters.Line0LabelType.Dwell;
                break;
              default:
                break;
            }
          }

          if (configMgr.AppSettings.Settings["line0LabelValue"] != null)
          {
            this.Line0LabelValue = configMgr.AppSettings.Settings["line0LabelValue"].Value;
          }

          if (configMgr.AppSettings.Settings["showAeditLabel"] != null)
          {
            // Convert.ToBoolean accepts "true" or "false" in any case; any other text throws
            // FormatException and the constructor fails.
            this.ShowAeditLabels = Convert.ToBoolean(configMgr.AppSettings.Settings["showAeditLabel"].Value);
          }

          if (configMgr.AppSettings.Settings["addnTopDown"] != null)
          {
            this.AddnTopDown = Convert.ToBoolean(configMgr.AppSettings.Settings["addnTopDown"].Value);
          }

          if (configMgr.AppSettings.Settings["aeditDelimiter"] != null)
          {
            this.AeditDelimiter = configMgr.AppSettings.Settings["aeditDelimiter"].Value;
          }
        }
      }

      // The connect string is used as a path prefix, so "dir/" loads "dir/Addition.xml". When it
      // is empty, additionLabels stays null and GetAreaText skips every lookup.
      if (strConnectString != "")
      {
        additionLabels = new XmlDocument();
        additionLabels.Load(strConnectString + "Addition.xml");
      }
    }

    #endregion

    #region Method(s)

    public string GetLabel(Area a, Graphics g, Font font, float maxWidth)
    {
      // Passes the drawing context so that a label wider than maxWidth is replaced by the vector
      // code.
      return GetAreaText("SHORTDESC", g, font, maxWidth, a);
    }

    public string GetDescription(Area a)
    {
      // A null Graphics and a zero width turn off the width check, so only an empty result falls
      // back to VectorCode.
      return GetAreaText("DESCRIB", null, null, 0, a);
    }

    protected string GetAreaText(string nodeName, Graphics g, Font font, float maxWidth, Area a)
    {
      string label = "";
      XmlNode node = null;
      string lowerLabel = "";
      string firstLabel = "";
      string secondLabel = "";
      string thirdLabel = "";
      string lowerCode = a.LowerCode;
      string firstCode = a.FirstCode;
      string secondCode = a.SecondCode;
      string thirdCode = a.ThirdCode;
      // Each code is quoted with XPathLiteral so a quote inside a code cannot end the predicate
      // early.
      if (AdditionLabels != null)
      {
        // Takes the DESCR of the first ADDITION element whose CODE equals the code, and uses ""
        // when nothing matches.
        node = AdditionLabels.SelectSingleNode("//ADDITION[CODE=" + XPathLiteral(lowerCode) + "]/DESCR");
        lowerLabel = node == null ? "" : node.InnerText;
        node = AdditionLabels.SelectSingleNode("//ADDITION[CODE=" + XPathLiteral(firstCode) + "]/DESCR");
        firstLabel = node == null ? "" : node.InnerText;
        node = AdditionLabels.SelectSingleNode("//ADDITION[CODE=" + XPathLiteral(secondCode) + "]/DESCR");
        secondLabel = node == null ? "" : node.InnerText;
        node = AdditionLabels.SelectSingleNode("//ADDITION[CODE=" + XPathLiteral(thirdCode) + "]/DESCR");
        thirdLabel = node == null ? "" : node.InnerText;
      }

      // Top-down order puts the third code's label first and the lower code's label last.
      if (AddnTopDown == true)
      {
        label = CombineLabels(thirdLabel, secondLabel, firstLabel, lowerLabel);
      }
      else
      {
        label = CombineLabels(lowerLabel, firstLabel, secondLabel, thirdLabel);
      }

      // Example: "Porch" and "Garage" combine to "Porch/Garage", and if that measures wider than
      // maxWidth the vector code is returned without being measured itself.
      if ((label == "") || ((g != null) && (font != null) && (maxWidth > 0) && (g.MeasureString(label, font).Width > maxWidth)))
      {
        label = a.VectorCode;
      }

      return label;
    }

    /// <summary>
    /// A value without single quotes is wrapped in them, otherwise one without double quotes is
    /// wrapped in those. For example, a'b"c becomes concat('a',"'",'b"c'), and null becomes '',
    /// which matches an empty CODE.
    /// </summary>
    private static string XPathLiteral(string value)
    {
      if (value == null)
      {
        return "''";
      }
      if (!value.Contains("'"))
      {
        return "'" + value + "'";
      }
      if (!value.Contains("\""))
      {
        return "\"" + value + "\"";
      }
      return "concat('" + value.Replace("'", "',\"'\",'") + "')";
    }

    /// <summary>
    /// Empty labels add no separator, so ("", "A", "", "B") gives "A/B" and four empty labels give
    /// "".
    /// </summary>
    private string CombineLabels(params string[] labels)
    {
      string totalLabel = "";
      foreach (string label in labels)
      {
        if ((totalLabel != "") && (label != ""))
        {
          totalLabel = totalLabel + "/";
        }
        totalLabel = totalLabel + label;
      }
      return totalLabel;
    }

    #endregion
  }
}
