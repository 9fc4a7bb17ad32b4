using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands
{
    /// <summary>
    /// A band of a grid: a titled group of adjacent columns. Lock keeps it fixed on a side while
    /// the grid scrolls; Id is given by the grid's band collection.
    /// </summary>
    [DataContract]
    public class BaseBand
    {
        public BaseBand(string name, string title, BRIRENEXGrid.Position lockPosition, BRIRENEXGrid.TextAlign textAlign)
        {
            Name = name;
            Title = title;
            Lock = lockPosition;
            TextAlign = textAlign;
            Visible = true;
        }

        [DataMember]
        public int Id { get; set; }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public string Title { get; set; }

        [DataMember]
        public BRIRENEXGrid.Position Lock { get; set; }

        [DataMember]
        public BRIRENEXGrid.TextAlign TextAlign { get; set; }

        [DataMember]
        public bool Visible { get; set; }

        /// <summary>
        /// The columns of the band move together on the client (they cannot be dragged apart).
        /// </summary>
        [DataMember]
        public bool ColumnBlock { get; set; }

        public override string ToString()
        {
            return string.Format("Band {0}: {1}", Id, Name);
        }
    }
}
