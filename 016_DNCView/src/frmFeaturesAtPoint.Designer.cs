namespace DNCView
{
  partial class frmFeaturesAtPoint
  {
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    protected override void Dispose( bool disposing )
    {
      if ( disposing && ( components != null ) )
      {
        components.Dispose();
      }
      base.Dispose( disposing );
    }

    #region Windows Form Designer generated code

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
      this.tbDetails = new System.Windows.Forms.TextBox();
      this.SuspendLayout();
      // 
      // tbDetails
      // 
      this.tbDetails.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom
                  | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
      this.tbDetails.Location = new System.Drawing.Point( 13, 13 );
      this.tbDetails.Multiline = true;
      this.tbDetails.Name = "tbDetails";
      this.tbDetails.ReadOnly = true;
      this.tbDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both;
      this.tbDetails.Size = new System.Drawing.Size( 532, 325 );
      this.tbDetails.TabIndex = 0;
      // 
      // frmFeaturesAtPoint
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF( 8F, 16F );
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.ClientSize = new System.Drawing.Size( 557, 350 );
      this.Controls.Add( this.tbDetails );
      this.Name = "frmFeaturesAtPoint";
      this.Text = "frmFeaturesAtPoint";
      this.ResumeLayout( false );
      this.PerformLayout();
    }

    #endregion

    private System.Windows.Forms.TextBox tbDetails;
  }
}
