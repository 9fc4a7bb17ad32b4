/*
 * Builds a text description of a form as nested COMPONENT and PROPERTY tags, starting from an
 * entity descriptor. Each property gets a label control and a value control, and each internal
 * relation gets either a grid or a frame of controls. A Position object is the layout cursor,
 * shared through CurrentComponentPosition. Every emitter reads the cursor's Top and Left and then
 * advances it, so the order of output decides where each control is placed. CreateForm sets the
 * form size and a fresh cursor before any helper runs. A frame swaps in its own cursor for its
 * inner controls and restores the outer cursor afterwards.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using System.Text;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
    internal class FakeUIInfoGenerator
    {

        #region types
        /// <summary>
        /// Layout cursor with rows 22 apart. The left area uses the slots Left 0 and 200, and the
        /// very first slot is 2, set by the constructor. The right area uses the slots near 400 and
        /// 600. A label and its value fill the two slots of one row.
        /// </summary>
        public class Position
        {
            public Position(int formWidth, int formHeight)
            {
                this.formWidth = formWidth;
                this.formHeight = formHeight;
                Left = 2;
            }

            internal int Top { get; set; }
            internal int Left { get; set; }

            private int formHeight;
            private int formWidth;

            internal void CalculateNextPosition()
            {

                // Only a cursor in the second slot of the left column (Left about 200) of a form
                // wider than 400 (not a frame) can wrap to the right area; when the next row would
                // pass within 30 of the form height, layout restarts at Top 0, Left 400.
                if ((Top + 30 > formHeight - 30) && (Left > 190 && Left < 210) && formWidth > 400)
                {
                    // Example: with form height 300, Top 250 and Left 200, the test gives 280 >
                    // 270, so the next control starts at Top 0, Left 400.
                    Left = 400;
                    Top = 0;
                }
                else
                {
                    // A value slot near 200 ends the row, so the cursor moves down 22 and back to
                    // Left 0. Example: Top 44, Left 200 becomes Top 66, Left 0.
                    if (Left > 190 && Left < 210)
                    {
                        Top += 22;
                        Left = 0;
                    }
                    else if (Left > 590 && Left < 610)
                    {
                        // The right area's second slot, near 600, ends its row the same way, but
                        // returns to Left 402 rather than 400.
                        Top += 22;
                        Left = 402;
                    }
                    else
                    {
                        // Any other Left is a first slot, so the cursor steps 200 to the right, to
                        // the value slot of the same row. Examples: 0 becomes 200, and 402 becomes
                        // 602.
                        Left += 200;
                    }
                }
            }

            /// <summary>
            /// The extra 200 moves Left into the row's second slot, so the following
            /// CalculateNextPosition starts a new row after Top has been pushed down by the height.
            /// Example: Left 0, Top 44 and height 90 give Left 200, Top 134, then Left 0, Top 156,
            /// unless the wrap rule fires.
            /// </summary>
            internal void CalculateNextPositionAfterComplexComponent(int height)
            {
                Left += 200;
                Top += height;
                CalculateNextPosition();
            }
        }
        #endregion

        #region consts
        /// <summary>
        /// Control type names written into the COMPONENT type attribute.
        /// GetComponentTypeFromProperty chooses among them, and TEXT is also used for both boxes of
        /// an external relation value.
        /// </summary>
        private const string CHECKBOX = "PRJFW_CHECKBOX.TMS_CHECKBOX";
        private const string COMBOBOX = "PRJFW_COMBOBOX.TMS_COMBO";
        private const string TEXT = "PRJFW_EDITM.TXT_EDITM";
        private const string DATE = "PRJFW_EDITDATE.TxtEditDate";
        #endregion

        #region props
        /// <summary>
        /// Form size and layout cursor are shared by all the helpers. CreateForm resets all three,
        /// so the helpers depend on being reached through it.
        /// </summary>
        private int FormWidth { get; set; }
        private int FormHeight { get; set; }
        private Position CurrentComponentPosition { get; set; }
        #endregion

        #region exposed
        /// <summary>
        /// Looks up the descriptor by entity name through the DescriptorProvider singleton. An
        /// unknown name raises ArgumentOutOfRangeException with a message naming the entity;
        /// otherwise this behaves like the descriptor overload.
        /// </summary>
        public string CreateFakeUIInfoFromEntity(string entityName)
        {
            var entityDescriptor = ((IDescriptorProvider)DescriptorProvider.Instance).FindDescriptorsFromEntityName(entityName);
            if (entityDescriptor == null)
                throw new ArgumentOutOfRangeException("EntityName", "Non è stato recuperato alcun descrittore di " +
                    "entità con il nome: " + entityName);

            return CreateFakeUIInfoFromEntity(entityDescriptor);
        }

        /// <summary>
        /// A null descriptor raises ArgumentNullException before any layout state is touched.
        /// </summary>
        public string CreateFakeUIInfoFromEntity(IEntityDescriptor entityDescriptor)
        {
            if (entityDescriptor == null)
                throw new ArgumentNullException("entityDescriptor");

            var fakeFilesystem = new StringBuilder();
            fakeFilesystem.Append(CreateForm(entityDescriptor));

            return fakeFilesystem.ToString();
        }
        #endregion

        #region helpers
        private string CreateForm(IEntityDescriptor entityDescriptor)
        {
            var form = new StringBuilder();

            // The height must be known before the cursor is built, because the cursor's wrap rule
            // compares against it.
            FormHeight = CalculateEstimatedFormHeight(entityDescriptor);
            FormWidth = 805;
            CurrentComponentPosition = new Position(FormWidth, FormHeight);

            form.AppendLine(string.Format("<COMPONENT type = \"VB.Form\" name = \"{0}\" >", entityDescriptor.EntityName + "Form"));
            form.AppendLine(string.Format("<PROPERTY name = \"Width\" value = \"{0}\" />", FormWidth));
            form.AppendLine(string.Format("<PROPERTY name = \"Height\" value = \"{0}\" />", FormHeight));

            // Root property rows come first, so the grids and frames that follow continue from
            // wherever the rows left the cursor.
            form.AppendLine(CreateComponentsFromRootProperties(entityDescriptor));

            form.AppendLine(CreateComponentsFromInternalRelations(entityDescriptor));

            form.AppendLine("</COMPONENT>");

            return form.ToString();

        }

        /// <summary>
        /// Emits a label and a value for each property, and each one advances the cursor once, so a
        /// pair fills one row. OrderByDescending on a bool puts true first, and because the sort is
        /// stable, the descriptor's order is kept within keys and within non-keys. Frames reuse
        /// this method for the dependent entity.
        /// </summary>
        private string CreateComponentsFromRootProperties(IEntityDescriptor entityDescriptor)
        {
            var componentsFromRootProperties = new StringBuilder();

            // crea intestazione ordinando proprietà in modo che le key stiano in alto

            foreach (var property in entityDescriptor.Properties.OrderByDescending(p => p.IsKey))
            {
                componentsFromRootProperties.AppendLine(CreateLabelFromProperty(property));
                componentsFromRootProperties.AppendLine(CreateValueFromProperty(entityDescriptor.ExternalRelations, property));
            }

            return componentsFromRootProperties.ToString();
        }

        private string CreateComponentsFromInternalRelations(IEntityDescriptor entityDescriptor)
        {
            var componentsFromInternalRelations = new StringBuilder();
            // Free-extension relations get no control. The query is lazy and is enumerated twice,
            // once per loop. All grids, which have dependent multiplicity "*", are emitted before
            // all frames.
            var relations = from r in entityDescriptor.InternalRelations where !r.IsFreeExtension select r;

            // crea grid
            foreach (var r in relations.Where(r => r.DependentMultiplicity.Equals("*")))
            {
                componentsFromInternalRelations.AppendLine(CreateGrid(r));
            }

            // crea frame
            foreach (var r in relations.Where(r => !r.DependentMultiplicity.Equals("*")))
            {
                componentsFromInternalRelations.AppendLine(CreateFrameWithComponents(r));
            }

            return componentsFromInternalRelations.ToString();
        }

        /// <summary>
        /// A property that appears among the principal association properties of any external
        /// relation, unless its type is Image, becomes a code and description pair and returns at
        /// the first matching relation. Any other property becomes a single 190 by 20 control.
        /// </summary>
        private string CreateValueFromProperty(IRelationDescriptorCollection externals, IPropertyDescriptor property)
        {
            var s = new StringBuilder();
            string type;

            // proprietà esterna
            foreach (var relation in externals)
                if (relation.PrincipalAssociationProperties.Contains(property))
                    if (!property.PropertyDomainInfo.GEType.Equals(FormatTypeEnum.Image))
                    {
                        s.AppendLine(CreateExternalRelationValue(property, relation.DependentEntityDescriptor));
                        return s.ToString();
                    }

            // Reached for non-external properties and for external properties of Image type. Image
            // maps to the text control unless the property is a range value.
            type = GetComponentTypeFromProperty(property);

            s.AppendLine(string.Format("<COMPONENT type = \"{0}\" name = \"{1}\" >", type, property.PropertyName));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left));
            // DbField is written only for properties mapped to a database field.
            if (property.IsDBMapped)
                s.AppendLine(string.Format("<PROPERTY name = \"DbField\" value = \"{0}\" />", property.PropertyDBMapDescriptor.FieldName));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"190\" />");
            s.AppendLine("<PROPERTY name = \"Height\" value = \"20\" />");

            // proprietà chiave
            if (property.IsKey && !property.PropertyDomainInfo.GEType.Equals(FormatTypeEnum.Image))
            {
                s.AppendLine("<PROPERTY name = \"IsLookup\" value = \"-1\" />");
            }

            // per le checkbox la label è presente sulla stessa riga
            if (type.Equals(CHECKBOX))
            {
                s.AppendLine(string.Format("<PROPERTY name = \"Caption\" value = \"{0}\" />", property.Descriptions.Description));
            }

            s.AppendLine("</COMPONENT>");

            // Advancing once moves the cursor from the value slot to the label slot of the next
            // row.
            CurrentComponentPosition.CalculateNextPosition();

            return s.ToString();
        }

        /// <summary>
        /// Places the label named LBL_ plus the property name, captioned with the property
        /// description, in the current slot. Advancing then moves the cursor to the value slot of
        /// the same row.
        /// </summary>
        private string CreateLabelFromProperty(IPropertyDescriptor property)
        {
            var s = new StringBuilder();
            s.AppendLine(string.Format("<COMPONENT type = \"PRJFW_TmsLabel.TMS_LABEL\" name = \"LBL_{0}\" >",
                property.PropertyName));
            s.AppendLine(string.Format("<PROPERTY name = \"Caption\" value = \"{0}\" />", property.Descriptions.Description));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"190\" />");
            s.AppendLine("<PROPERTY name = \"Height\" value = \"20\" />");
            s.AppendLine("</COMPONENT>");

            CurrentComponentPosition.CalculateNextPosition();

            return s.ToString();
        }

        /// <summary>
        /// Splits one 190-wide slot into a 60-wide code box bound to the property's field and a
        /// 130-wide box at Left + 60 for the related entity's description, matching the width of a
        /// plain value control. The cursor advances only once for both boxes.
        /// </summary>
        private string CreateExternalRelationValue(IPropertyDescriptor property, IEntityDescriptor externalEntityDescriptor)
        {
            var s = new StringBuilder();

            s.AppendLine(string.Format("<COMPONENT type = \"{0}\" name = \"{1}\" >", TEXT, property.PropertyName));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left));
            s.AppendLine(string.Format("<PROPERTY name = \"DbField\" value = \"{0}\" />", property.PropertyDBMapDescriptor.FieldName));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"60\" />");
            s.AppendLine("<PROPERTY name = \"Height\" value = \"20\" />");
            s.AppendLine("<PROPERTY name = \"IsLookup\" value = \"-1\" />");
            s.AppendLine("</COMPONENT>");

            // The description field is chosen by precedence: a property flagged IsDescription,
            // then the first property whose name contains descr, Descr or DESCR, then the external
            // entity's first property.
            var externalProperty = externalEntityDescriptor.Properties.Where(p => p.IsDescription).FirstOrDefault();
            if (externalProperty == null)
            {
                externalProperty = externalEntityDescriptor.Properties.Where(p => p.PropertyName.Contains("descr")
                                                              || p.PropertyName.Contains("Descr")
                                                              || p.PropertyName.Contains("DESCR")).FirstOrDefault();
                if (externalProperty == null)
                    externalProperty = externalEntityDescriptor.Properties.FirstOrDefault();
            }

            s.AppendLine(string.Format("<COMPONENT type = \"{0}\" name = \"{1}\" >", TEXT, externalProperty.PropertyName));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left + 60));
            // DbField is written only when the chosen property is mapped.
            if (externalProperty.IsDBMapped)
                s.AppendLine(string.Format("<PROPERTY name = \"DbField\" value = \"{0}\" />", externalProperty.PropertyDBMapDescriptor.FieldName));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"130\" />");
            s.AppendLine("<PROPERTY name = \"Height\" value = \"20\" />");
            s.AppendLine("</COMPONENT>");

            CurrentComponentPosition.CalculateNextPosition();

            return s.ToString();
        }

        /// <summary>
        /// Emits a 390 by 100 grid named GRID plus the relation name at the cursor. The cursor then
        /// moves down by 90 plus a 22 row step, so unless the wrap rule fires, the next control
        /// starts 12 below the grid's bottom edge.
        /// </summary>
        private string CreateGrid(IRelationDescriptor relation)
        {
            var s = new StringBuilder();

            s.AppendLine(string.Format("<COMPONENT type = \"TMS_QGRID.TMS_QGRIDWRAPPER\" name = \"GRID{0}\" >",
                relation.RelationName));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"390\" />");
            s.AppendLine("<PROPERTY name = \"Height\" value = \"100\" />");
            s.AppendLine("</COMPONENT>");

            CurrentComponentPosition.CalculateNextPositionAfterComplexComponent(90);

            return s.ToString();

        }

        private string CreateFrameWithComponents(IRelationDescriptor relation)
        {
            var s = new StringBuilder();
            // Allows 27 per dependent property; for example, 4 properties give a frame height of
            // 108.
            var height = relation.DependentEntityDescriptor.Properties.Count * 27;

            // nel caso in cui il frame non possa stare nella colonna si fa partire
            // l'area dei frame a destra
            if ((CurrentComponentPosition.Top + height) > FormHeight && CurrentComponentPosition.Left < 200)
            {
                // Example: with form height 343, Top 300 and height 108 at Left 0, the test gives
                // 408 > 343, so the frame starts at Top 0, Left 400.
                CurrentComponentPosition.Top = 0;
                CurrentComponentPosition.Left = 400;
            }

            s.AppendLine(string.Format("<COMPONENT type = \"VB.Frame\" name = \"FRAME{0}\" >", relation.RelationName));
            s.AppendLine(string.Format("<PROPERTY name = \"Caption\" value = \"{0}\" />", relation.PrincipalNavigationPropertyName));
            s.AppendLine(string.Format("<PROPERTY name = \"Top\" value = \"{0}\" />", CurrentComponentPosition.Top));
            s.AppendLine(string.Format("<PROPERTY name = \"Left\" value = \"{0}\" />", CurrentComponentPosition.Left));
            s.AppendLine("<PROPERTY name = \"Width\" value = \"402\" />");
            s.AppendLine(string.Format("<PROPERTY name = \"Height\" value = \"{0}\" />", height));

            // Position is a reference type, so this variable keeps the outer cursor object. The
            // new cursor uses frame-local coordinates, and its width of 400 keeps its wrap rule
            // from firing. Only the dependent entity's own properties are laid out inside the
            // frame.
            var tempComponentPosition = CurrentComponentPosition;
            CurrentComponentPosition = new Position(400, height);

            s.AppendLine(CreateComponentsFromRootProperties(relation.DependentEntityDescriptor));

            s.AppendLine("</COMPONENT>");

            // The outer cursor must be restored before advancing; otherwise the rest of the form
            // would continue in frame-local coordinates.
            CurrentComponentPosition = tempComponentPosition;

            // Moves the outer cursor below the frame by its height plus a 22 row step.
            CurrentComponentPosition.CalculateNextPositionAfterComplexComponent(height);

            return s.ToString();

        }

        /// <summary>
        /// Estimates the form height as 27 per root property, halved with integer division, plus
        /// 100 per grid relation and 27 per dependent property for each frame relation, skipping
        /// free extensions. Example: 10 properties, one grid, and one frame with 4 properties give
        /// 135 + 100 + 108 = 343.
        /// </summary>
        private int CalculateEstimatedFormHeight(IEntityDescriptor entityDescriptor)
        {
            // carica proprietà fisse
            var height = entityDescriptor.Properties.Count * 27 / 2;

            // carica numero grid
            var numberOfGrid = 0;
            var relations = from r in entityDescriptor.InternalRelations where !r.IsFreeExtension select r;

            // carica altezza frame
            foreach (var r in relations)
            {
                if (r.DependentMultiplicity.Equals("*"))
                {
                    height = height + 100;
                    numberOfGrid++;
                }
                else
                {
                    height = height + (r.DependentEntityDescriptor.Properties.Count * 27);
                }
            }

            return height;

        }

        /// <summary>
        /// CheckBox and Date get their own controls, and the listed types get the text control. Any
        /// other type raises ArgumentOutOfRangeException before the range check, so an unmapped
        /// type throws even when it is a range value.
        /// </summary>
        private string GetComponentTypeFromProperty(IPropertyDescriptor property)
        {
            var type = string.Empty;
            switch (property.PropertyDomainInfo.GEType)
            {
                case FormatTypeEnum.CheckBox:
                    type = CHECKBOX;
                    break;
                case FormatTypeEnum.Date:
                    type = DATE;
                    break;
                case FormatTypeEnum.DateTime:
                case FormatTypeEnum.Deci:
                case FormatTypeEnum.Decimal:
                case FormatTypeEnum.Double:
                case FormatTypeEnum.Fixed:
                case FormatTypeEnum.Float:
                case FormatTypeEnum.GEFormat:
                case FormatTypeEnum.Image:
                case FormatTypeEnum.Int:
                case FormatTypeEnum.IntDate:
                case FormatTypeEnum.Long:
                case FormatTypeEnum.Memo:
                case FormatTypeEnum.LongString:
                case FormatTypeEnum.Rtf:
                case FormatTypeEnum.Text:
                case FormatTypeEnum.UIDate:
                    type = TEXT;
                    break;
                default:
                    throw new ArgumentOutOfRangeException("property.PropertyDomainInfo.GEType: " +
                        property.PropertyDomainInfo.GEType);
            }

            // si tratta di un range
            if (property.IsRangeValue)
                type = COMBOBOX;

            return type;
        }
        #endregion
    }
}
