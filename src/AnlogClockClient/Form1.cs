/*
 * Shows one Clock control in a white, screen-centered window, its dial built from 12 numerals, 12
 * big markers and 60 small ones.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using AnalogClock;

namespace AnlogClockClient {
    public class Form1 : Form {
        public Form1() {
            InitializeComponent();
        }
        private Clock clock1;
        private void InitializeComponent() {
            this.clock1 = new AnalogClock.Clock();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.SuspendLayout();
            // 
            // clock1
            // 
            this.clock1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("clock1.BackgroundImage")));
            this.clock1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.clock1.BigMarkers = new AnalogClock.Marker[] {
                new AnalogClock.Marker("BigMarker90", 90F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker60", 60F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker30", 30F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker0", 0F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker330", 330F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker300", 300F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker270", 270F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker240", 240F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker210", 210F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker180", 180F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker150", 150F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("BigMarker120", 120F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.06F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null)};
            this.clock1.CenterPoint.PaintAttributes = new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F);
            this.clock1.CenterPoint.RelativeRadius = 0.03F;
            this.clock1.CenterPoint.Tag = null;
            this.clock1.HourHand.PaintAttributes = new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F);
            this.clock1.HourHand.RelativeRadius = 0.65F;
            this.clock1.HourHand.Tag = null;
            this.clock1.HourHand.Width = 5F;
            this.clock1.Location = new System.Drawing.Point(67, 2);
            this.clock1.MinuteHand.PaintAttributes = new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F);
            this.clock1.MinuteHand.RelativeRadius = 0.8F;
            this.clock1.MinuteHand.Tag = null;
            this.clock1.MinuteHand.Width = 5F;
            this.clock1.Name = "clock1";
            this.clock1.SecondHand.PaintAttributes = new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F);
            this.clock1.SecondHand.RelativeRadius = 0.9F;
            this.clock1.SecondHand.Tag = null;
            this.clock1.SecondHand.Width = 1F;
            this.clock1.Size = new System.Drawing.Size(151, 150);
            this.clock1.SmallMarkers = new AnalogClock.Marker[] {
                new AnalogClock.Marker("SmallMarker90", 90F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker84", 84F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker78", 78F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker72", 72F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker66", 66F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker60", 60F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker54", 54F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker48", 48F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker42", 42F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker36", 36F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker30", 30F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker24", 24F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker18", 18F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker12", 12F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker6", 6F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker0", 0F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker354", 354F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker348", 348F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker342", 342F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker336", 336F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker330", 330F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker324", 324F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker318", 318F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker312", 312F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker306", 306F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker300", 300F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker294", 294F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker288", 288F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker282", 282F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker276", 276F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker270", 270F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker264", 264F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker258", 258F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker252", 252F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker246", 246F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker240", 240F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker234", 234F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker228", 228F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker222", 222F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker216", 216F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker210", 210F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker204", 204F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker198", 198F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker192", 192F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker186", 186F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker180", 180F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker174", 174F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker168", 168F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker162", 162F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker156", 156F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker150", 150F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker144", 144F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker138", 138F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker132", 132F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker126", 126F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker120", 120F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker114", 114F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker108", 108F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker102", 102F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null),
                new AnalogClock.Marker("SmallMarker96", 96F, System.Drawing.Color.Black, ((AnalogClock.MarkerStyle)(0)), true, 75F, 1F, 0.03F, 1F, new AnalogClock.PaintAttributes(AnalogClock.PaintObject.Clock, 1F), ((AnalogClock.SmoothMode)(4)), null)};
            this.clock1.Symbols = new AnalogClock.Symbol[] {
                new AnalogClock.Symbol("Symbol90", 90F, "12", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 0, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol60", 60F, "1", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 1, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol30", 30F, "2", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 2, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol0", 0F, "3", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 3, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol330", 330F, "4", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 4, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol300", 300F, "5", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 5, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol270", 270F, "6", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 6, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol240", 240F, "7", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 7, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol210", 210F, "8", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 8, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol180", 180F, "9", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 9, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol150", 150F, "10", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 10, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null),
                new AnalogClock.Symbol("Symbol120", 120F, "11", new System.Drawing.Font("Engravers MT", 9.75F, System.Drawing.FontStyle.Bold), System.Drawing.Color.Black, new System.Drawing.Point(1, 1), 11, true, true, ((AnalogClock.SymbolStyle)(0)), 75F, 0.82F, System.Drawing.Text.TextRenderingHint.SystemDefault, null)};
            this.clock1.TabIndex = 0;
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(292, 153);
            this.Controls.Add(this.clock1);
            this.Name = "Form1";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Analog Clock";
            this.ResumeLayout(false);
        }
        /// <summary>
        /// Releases the container only on explicit disposal, not from a finalizer.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private IContainer components = null;
    }
}
