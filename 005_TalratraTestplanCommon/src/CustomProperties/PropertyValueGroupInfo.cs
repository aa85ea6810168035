/*
 * Builds, on first use, a static catalogue of the test-step properties that carry a
 * PropertyValueGroupAttribute, scanning eight test-step classes by reflection. Each entry records
 * the attribute's id and display name, the step type it was registered under, and the PropertyInfo
 * itself. GroupList fills the shared list once and hands back the same instance afterwards, while
 * GetByType and GetById search that list.
 */
using Talratra.Testplan.Common.TestStep;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace Talratra.Testplan.Common.CustomProperties
  {
  public class PropertyValueGroupInfo
    {
    /// <summary>
    /// Stays null until GroupList first runs; InitGroup appends to it, so it must be created before
    /// any InitGroup call.
    /// </summary>
    private static List<PropertyValueGroupInfo> _groupList;

    /// <summary>
    /// Private, so InitGroup is the only place entries are created.
    /// </summary>
    private PropertyValueGroupInfo(Guid id, String displayName, EnumTestStepType testStepType, PropertyInfo property)
      {
      this.Id = id;
      this.DisplayName = displayName;
      this.TestStepType = testStepType;
      this.Property = property;
      }   
    
    public Guid Id { get; private set; }
    public String DisplayName { get; private set; }
    public EnumTestStepType TestStepType { get; private set; }
    public PropertyInfo Property { get; private set; }


    public static List<PropertyValueGroupInfo> GetByType(EnumTestStepType type)
      {
      // Builds a new list on each call, which is empty when no scanned property of that type has
      // the attribute.
      return GroupList.Where(g => g.TestStepType == type).ToList();
      }


    public static List<PropertyValueGroupInfo> GroupList
      {
      get
        {
        // The InitGroup calls run in this order, and that order becomes the order of entries in
        // the list.
        if (_groupList == null)
          {
          _groupList = new List<PropertyValueGroupInfo>();

          InitGroup( typeof(TestStepChamfer),             EnumTestStepType.Chamfer);
          InitGroup( typeof(TestStepDimension),           EnumTestStepType.Dimension);
          InitGroup( typeof(TestStepGeometricTolerance),  EnumTestStepType.GeometricTolerance);
          InitGroup( typeof(TestStepSurface),             EnumTestStepType.Surface);
          InitGroup( typeof(TestStepHole),                EnumTestStepType.Hole);
          InitGroup( typeof(TestStepValue),               EnumTestStepType.Value);
          InitGroup( typeof(TestStepText),                EnumTestStepType.Text);
          InitGroup( typeof(TestStepHoleSimple),          EnumTestStepType.HoleSimple);
          }

        return _groupList;
        }
      }


    public static PropertyValueGroupInfo GetById(Guid id)
      {
      // Returns null for an unknown id; if two attributes share an id, the entry registered first
      // wins.
      return GroupList.FirstOrDefault(g => g.Id == id);
      }


    private static void InitGroup(Type objectType, EnumTestStepType testStepType)
      {
      // Scans public properties only.
      foreach (PropertyInfo prop in objectType.GetProperties())
        {
        // Passing true also finds the attribute when it is declared on an inherited property.
        PropertyValueGroupAttribute valueGroupAttribute = Attribute.GetCustomAttribute(prop, typeof(PropertyValueGroupAttribute), true) as PropertyValueGroupAttribute;

        if (valueGroupAttribute != null)
          {
          PropertyValueGroupInfo groupInfo = new PropertyValueGroupInfo(valueGroupAttribute.Id, valueGroupAttribute.DisplayName, testStepType, prop);
          _groupList.Add(groupInfo);
          }
        }
      }
    }
  }
