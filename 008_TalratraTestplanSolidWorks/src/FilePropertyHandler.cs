/*
 * Reads SolidWorks document properties and lists which properties a document offers.
 * GetPropertySourceList builds entries that each name a property, its set (SI for ten fixed
 * summary fields, UD for custom properties) and a source type. GetPropertyValue takes such an
 * entry back to read the value. A PartAssembly source is resolved through GetChildDocument, which
 * finds the first model referenced by a drawing's views, so one lookup serves both the drawing and
 * the model it shows. A missing document, an unmatched name or an unknown set shortcut gives an
 * empty string or list.
 */
using System;
using System.Collections.Generic;
using Talratra.Testplan.SolidWorks.FileProperties.Settings;
using SolidWorks.Interop.sldworks;
using SolidWorks.Interop.swconst;

namespace Talratra.Testplan.SolidWorks
{
  public class FilePropertyHandler
  {
    /// <summary>
    /// Unpacks the FilePropertyInfo into the four-argument overload, so fileProperty must be
    /// non-null.
    /// </summary>
    public static string GetPropertyValue(FilePropertyInfo fileProperty, ModelDoc2 document)
    {
      return GetPropertyValue(fileProperty.Name, fileProperty.Source, fileProperty.PropertySet, document);
    }

    /// <summary>
    /// First picks the document to read from, then picks how to read by the set's shortcut. SI
    /// names map to fixed SummaryInfo indices, and UD names go to the custom property manager. Any
    /// other shortcut returns an empty string.
    /// </summary>
    public static string GetPropertyValue(string name, PropertySource source, PropertySetDefinition propertyset, ModelDoc2 document)
    {
      ModelDoc2 modelDoc2 = document;
      // A PartAssembly source reads from the model referenced by the drawing's views. If document
      // is not a drawing, GetChildDocument returns null and the method returns an empty string.
      if (source.SourceType == EnumPropertySourceType.PartAssembly)
      {
        modelDoc2 = GetChildDocument(document);
      }

      if (modelDoc2 == null)
      {
        return "";
      }

      string result = "";

      if (propertyset.ShortCut == "SI")
      {
        // Names are compared after lowercasing both sides, so "author" and "AUTHOR" both read
        // index 2. A name that matches none of the ten leaves result empty, and a null name throws
        // on ToLower.
        if (name.ToLower() == "Author".ToLower())
        {
          result = modelDoc2.SummaryInfo[2];
        }

        if (name.ToLower() == "Comment".ToLower())
        {
          result = modelDoc2.SummaryInfo[4];
        }

        if (name.ToLower() == "CreateDate".ToLower())
        {
          result = modelDoc2.SummaryInfo[6];
        }

        if (name.ToLower() == "CreateDate2".ToLower())
        {
          result = modelDoc2.SummaryInfo[8];
        }

        if (name.ToLower() == "Keywords".ToLower())
        {
          result = modelDoc2.SummaryInfo[3];
        }

        if (name.ToLower() == "SaveDate".ToLower())
        {
          result = modelDoc2.SummaryInfo[7];
        }

        if (name.ToLower() == "SaveDate2".ToLower())
        {
          result = modelDoc2.SummaryInfo[9];
        }

        if (name.ToLower() == "SaveBy".ToLower())
        {
          result = modelDoc2.SummaryInfo[5];
        }

        if (name.ToLower() == "SaveSubject".ToLower())
        {
          result = modelDoc2.SummaryInfo[1];
        }

        if (name.ToLower() == "SaveTitle".ToLower())
        {
          result = modelDoc2.SummaryInfo[0];
        }
      }

      if (propertyset.ShortCut == "UD")
      {
        CustomPropertyManager customPropertyManager = modelDoc2.Extension.CustomPropertyManager[""];
        result = customPropertyManager.Get(name);
      }

      return result;
    }



    /// <summary>
    /// Adds the active document's entries first, then the entries of the model that its views
    /// reference, each tagged with the source type that GetPropertySourceList(ModelDoc2) derives
    /// for that document. With no active document the list is empty.
    /// </summary>
    public static List<PropertySourceInfo> GetPropertySourceList(ISldWorks swxApplication)
    {
      List<PropertySourceInfo> list = new List<PropertySourceInfo>();
      ModelDoc2 activeDoc = swxApplication.IActiveDoc2;
      if (activeDoc == null)
      {
        return list;
      }

      list = GetPropertySourceList(activeDoc);

      ModelDoc2 childDoc = GetChildDocument(activeDoc);
      if (childDoc != null)
      {
        list.AddRange(GetPropertySourceList(childDoc));
      }

      return list;
    }

    /// <summary>
    /// Every document gets the same ten SI entries. Only a drawing also lists its custom property
    /// names as UD entries, so a part or assembly adds no UD entries here.
    /// </summary>
    public static List<PropertySourceInfo> GetPropertySourceList(ModelDoc2 document)
    {
      List<PropertySourceInfo> list = new List<PropertySourceInfo>();
      EnumPropertySourceType enumPropertySourceType =
        document is DrawingDoc ? EnumPropertySourceType.Drawing : EnumPropertySourceType.PartAssembly;

      list.Add(new PropertySourceInfo("Author", PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("Comment", PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("CreateDate",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("CreateDate2",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("Keywords",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("SaveDate", PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("SaveDate2",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("SaveBy", PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("SaveSubject",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      list.Add(new PropertySourceInfo("SaveTitle",
        PropertySetDefinition.GetByShortcut("SI"),
        PropertySource.GetByType(enumPropertySourceType)));
      if (enumPropertySourceType == EnumPropertySourceType.Drawing)
      {
        // Custom names are read from the manager for the active configuration's name, with an
        // empty name used when there is no active configuration.
        CustomPropertyManager customPropertyManager = document.Extension.CustomPropertyManager[(document.GetActiveConfiguration() as Configuration)?.Name ?? ""];
        string[] names = customPropertyManager.GetNames();
        // A null names array still returns the ten summary entries already added.
        if (names == null)
        {
          return list;
        }

        foreach (string text in names)
        {
          list.Add(new PropertySourceInfo(text, PropertySetDefinition.GetByShortcut("UD"),
            PropertySource.GetByType(enumPropertySourceType)));
        }
      }

      return list;
    }

    /// <summary>
    /// Walks the drawing's views from the first one and returns the first referenced document it
    /// finds. A non-drawing, or a drawing whose views reference nothing, gives null.
    /// </summary>
    private static ModelDoc2 GetChildDocument(ModelDoc2 parentDocument)
    {
      ModelDoc2 result = null;
      if (parentDocument == null)
      {
        return null;
      }

      if (parentDocument is DrawingDoc drawingDoc)
      {
        View view = drawingDoc.GetFirstView();
        while (view != null)
        {
          result = view.ReferencedDocument;
          if (result != null)
          {
            break;
          }

          view = view.GetNextView();
        }
      }

      return result;
    }
  }
}
