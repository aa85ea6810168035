/*
 * Describes one export column by a Guid identity, a display name and a position; ToString returns
 * the name.
 */
using System;

namespace Talratra.Testplan.Common.Export.Settings {
  public class ColumnDefinition {

    public ColumnDefinition() {
      Id = Guid.NewGuid();
    }

    public ColumnDefinition(Guid id) {
      Id = id;
    }

    public Guid Id { get; private set; }

    public string InternalName {
      // Derived from Id on every read, so it always matches Id, in uppercase hex.
      get { return Id.ToString().ToUpperInvariant(); }
    }

    public string Name { get; set; }

    public int Position { get; set; }

    public override string ToString() {
      return Name;
    }
  }
}
