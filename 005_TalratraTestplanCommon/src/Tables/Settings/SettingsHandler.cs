using Talratra.Settings;
using Talratra.Testplan.Common.JALNENOR;
using System;
using System.Collections.Generic;
using System.IO;

namespace Talratra.Testplan.Common.Tables.Settings
{
	/// <summary>
	/// Loads and saves the table layouts held in Table.settings under the common settings path.
	/// </summary>
	public class SettingsHandler : ICustomSettingsHandler
	{
		private string _installationPath;

		public const string SETTINGSHANDLER_NAME = "TableSettingsHandler";
		private const string SETTINGS_FILENAME = "Table.settings";
		private const string DEFAULT_SETTINGS_FILENAME = "table.settings.xml";

		public bool SupportAdditionalRows { get; set; } = true;

		public bool SupportValueLine2 { get; set; } = true;

		public List<TableDefinitionInfo> TableDefinitionList { get; } = new List<TableDefinitionInfo>();

		public SettingsHandler(string commonSettingsPath, string installationPath, bool testStepMode)
		{
			_installationPath = installationPath;
			TestStepMode = testStepMode;
			CommonSettingsPath = commonSettingsPath;
			FileName = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);
			// The constructor passes false, so it only reads an existing file and never copies the
			// default; a missing file leaves the list empty.
			InitTableDefinitions(false);
		}

		public string Name => SETTINGSHANDLER_NAME;

		public string CommonSettingsPath { get; set; }

		public string FileName { get; }

		public bool TestStepMode { get; }

		public void UpdateCommonSettingsPath(string newSettingsPath)
		{
			string oldFileName = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);
			CommonSettingsPath = newSettingsPath;
			string newFileName = Path.Combine(CommonSettingsPath, SETTINGS_FILENAME);

			// Carries the current layouts over to the new location without overwriting a file that
			// is already there; a failed copy falls back to loading defaults below.
			if (File.Exists(oldFileName) && !File.Exists(newFileName))
			{
				//Einstellungsdatei kopieren
				try
				{
					File.Copy(oldFileName, newFileName);
				}
				catch (Exception)
				{
					//nichts tun
				}
			}

			// Reloading with defaults enabled copies the installed default file when the new
			// location has none.
			ReloadSettings();
		}

		public void ReloadSettings()
		{
			// Clearing first keeps a reload from appending duplicate tables.
			TableDefinitionList.Clear();
			InitTableDefinitions(true);
		}

		private void InitTableDefinitions(bool initDefaults)
		{
			//Wenn Initialisierung gefordert wird und die Einstellungsdatei noch nicht existiert, dann Default-Einstellungsdatei
			//kopieren
			if (initDefaults & !File.Exists(FileName))
			{
				if (!Directory.Exists(CommonSettingsPath))
				{
					try
					{
						Directory.CreateDirectory(CommonSettingsPath);
					}
					catch (Exception)
					{
						// If the folder or default file cannot be provided, the list stays empty
						// rather than raising an error.
						return;
					}
				}
				string defaultFile = Path.Combine(_installationPath, DEFAULT_SETTINGS_FILENAME);
				if (File.Exists(defaultFile))
				{
					try
					{
						// Overwrite is allowed because the target was just checked to be absent.
						File.Copy(defaultFile, FileName, true);
					}
					catch (Exception)
					{
						return;
					}
				}
				else
				{
					return;
				}
			}

			//Einstellungsdatei einlesen
			if (File.Exists(FileName))
			{
				var ds = new TableSettings();
				ds.ReadXml(FileName);

				foreach (var item in ds.TableDefinitions)
				{
					// Tables without an ID or name are skipped; every other field falls back to
					// the TableDefinitionInfo defaults when missing.
					if (!item.IsIDNull() && !item.IsNameNull())
					{
						var tableDefinition = new TableDefinitionInfo(item.ID, item.Name);

						if (!item.IsTitleNull())
						{
							tableDefinition.Title = item.Title;
						}
						if (!item.IsSwitchColumnsRowsNull())
						{
							tableDefinition.SwitchColumnsRows = item.SwitchColumnsRows;
						}
						if (!item.IsSwitchFirstColumnAlignmentNull())
						{
							tableDefinition.SwitchFirstColumnAlignment = (EnumColumnAlignment)item.SwitchFirstColumnAlignment;
						}
						if (!item.IsSwitchFirstColumnWidthNull())
						{
							tableDefinition.SwitchFirstColumnWidth = item.SwitchFirstColumnWidth;
						}
						if (!item.IsSwitchOtherColumnsAlignmentNull())
						{
							tableDefinition.SwitchOtherColumnsAlignment = (EnumColumnAlignment)item.SwitchOtherColumnsAlignment;
						}
						if (!item.IsSwitchOtherColumnsWidthNull())
						{
							tableDefinition.SwitchOtherColumnsWidth = item.SwitchOtherColumnsWidth;
						}

						foreach (var columnDefinitionItem in item.GetColumnDefinitionsRows())
						{
							// Columns without an ID are dropped.
							if (!columnDefinitionItem.IsIDNull())
							{
								var columnDefinition = new ColumnDefinitionInfo();
								columnDefinition.Id = columnDefinitionItem.ID;
								if (!columnDefinitionItem.IsNameNull())
								{
									columnDefinition.Name = columnDefinitionItem.Name;
								}
								if (!columnDefinitionItem.IsWidthNull())
								{
									columnDefinition.Width = columnDefinitionItem.Width;
								}
								if (!columnDefinitionItem.IsRankNull())
								{
									columnDefinition.Rank = columnDefinitionItem.Rank;
								}
								if (!columnDefinitionItem.IsFormatStringNull())
								{
									columnDefinition.FormatString = columnDefinitionItem.FormatString;
								}
								if (!columnDefinitionItem.IsAlignmentNull())
								{
									columnDefinition.Alignment = (EnumColumnAlignment)columnDefinitionItem.Alignment;
								}
								if (!columnDefinitionItem.IsValueLine1Null())
								{
									columnDefinition.ValueLine1 = columnDefinitionItem.ValueLine1;
								}
								if (!columnDefinitionItem.IsValueLine2Null())
								{
									columnDefinition.ValueLine2 = columnDefinitionItem.ValueLine2;
								}

								tableDefinition.Columns.Add(columnDefinition);
							}
						}
						// List.Sort is not stable, so columns with equal Rank, including those
						// with no stored Rank that stay 0, may come out in any order.
						tableDefinition.Columns.Sort(new SortColumnByRank());

						foreach (var rowItem in item.GetAdditionalRowsDefinitionsRows())
						{
							if (!rowItem.IsIDNull())
							{
								var rowDefinition = new RowDefinitionInfo();
								rowDefinition.Id = rowItem.ID;
								if (!rowItem.IsAlignmentNull())
								{
									rowDefinition.Alignment = (EnumColumnAlignment)rowItem.Alignment;
								}
								if (!rowItem.IsHeaderNull())
								{
									rowDefinition.Header = rowItem.Header;
								}
								if (!rowItem.IsValuesNull())
								{
									rowDefinition.Values = rowItem.Values;
								}
								if (!rowItem.IsRankNull())
								{
									rowDefinition.Rank = rowItem.Rank;
								}

								tableDefinition.Rows.Add(rowDefinition);
							}
						}
						// Rows are sorted the same way and share the same ordering caveat for
						// equal Rank.
						tableDefinition.Rows.Sort(new SortRowByRank());


						TableDefinitionList.Add(tableDefinition);
					}
				}
			}
		}

		public void Save()
		{
			// Writes every table from scratch, so anything in the file not held in
			// TableDefinitionList is lost on save.
			var ds = new TableSettings();
					
			foreach (var item in TableDefinitionList)
			{
					var row = ds.TableDefinitions.NewTableDefinitionsRow();

					row.ID = item.TableID;
					row.Name = item.DisplayName;
					row.Title = item.Title;
					row.SwitchColumnsRows = item.SwitchColumnsRows;
					row.SwitchFirstColumnAlignment = (int)item.SwitchFirstColumnAlignment;
					row.SwitchFirstColumnWidth = item.SwitchFirstColumnWidth;
					row.SwitchOtherColumnsAlignment = (int)item.SwitchOtherColumnsAlignment;
					row.SwitchOtherColumnsWidth = item.SwitchOtherColumnsWidth;

					foreach (var col in item.Columns)
					{
						var colRow = ds.ColumnDefinitions.NewColumnDefinitionsRow();
						colRow.ID = col.Id;
						// TableID links each column and row to its table in the dataset; every
						// field is written, so a reload restores exactly these values.
						colRow.TableID = item.TableID;
						colRow.Name = col.Name;
						colRow.Width = col.Width;
						colRow.Rank = col.Rank;
						colRow.FormatString = col.FormatString;
						colRow.Alignment = (int)col.Alignment;
						colRow.ValueLine1 = col.ValueLine1;
						colRow.ValueLine2 = col.ValueLine2;

						ds.ColumnDefinitions.AddColumnDefinitionsRow(colRow);
					}

					foreach (var r in item.Rows)
					{
						var rowRow = ds.AdditionalRowsDefinitions.NewAdditionalRowsDefinitionsRow();
						rowRow.ID = r.Id;
						rowRow.TableID = item.TableID;
						rowRow.Header = r.Header;
						rowRow.Values = r.Values;
						rowRow.Alignment = (int)r.Alignment;
						rowRow.Rank = r.Rank;

						ds.AdditionalRowsDefinitions.AddAdditionalRowsDefinitionsRow(rowRow);
					}

					ds.TableDefinitions.AddTableDefinitionsRow(row);
				}
				// WriteXml needs the folder to exist; unlike loading, Save does not create it.
				ds.WriteXml(FileName);
		}
	}
}
