/*
 * Shows a custom modal message box built from one shared, borderless, maximised form whose
 * MessageBoxPanel draws the box. Every static property and Show overload writes its settings into
 * that form's panel or into static sound and icon fields. ShowDialog then captures the screen
 * under the form, hands the picture to the panel, centres the panel and blocks until the panel
 * raises its dismissed event. The form refuses to close until that event sets the allow flag, and
 * the Closing handler then stores the panel's confirmed index, which each Show returns. Settings
 * persist between calls, so anything a call does not set keeps its previous value.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;
using EvreRex.Common;
										
namespace EvreRex.MessageBox
{
  /// <summary>
  /// The constructor is protected, so code outside the class and its subclasses works only through
  /// the static members, all of which act on s_Current.
  /// </summary>
  public class MessageBoxModal : System.Windows.Forms.Form
  {
    
    private System.ComponentModel.IContainer components;	
    					
    /// <summary>
    /// The control that shows title, text and buttons. RecreateIfDisposed swaps in a new instance
    /// after disposal, so reach it through the form instead of keeping a copy.
    /// </summary>
    internal MessageBoxPanel       panel
;	

		public static bool s_bUseManagedGradient = false;
	
		/// <summary>
		/// The single form that every static member shares, created when the type is initialised
		/// and reused for every box. A second Show reconfigures this same form, so two boxes cannot
		/// be set up independently.
		/// </summary>
		private static MessageBoxModal s_Current = new MessageBoxModal() ;
    /// <summary>
    /// Name last given to SoundResx. A new value equal to this one skips reloading the stream.
    /// </summary>
    internal  static string          soundResxName=string.Empty
;
    /// <summary>
    /// Loaded by SoundResx only on Windows CE and copied into the panel by the Show overloads.
    /// DeInit and a changed SoundResx name dispose it.
    /// </summary>
    internal  static Stream          soundStream = null;
    /// <summary>
    /// Byte sound set by LoadSoundFromByteArray and passed to the panel next to soundStream at each
    /// Show.
    /// </summary>
    internal  static byte[]          soundData 
;							
    /// <summary>
    /// Assembly searched for sound and resx icon resources; when null, those lookups use
    /// Assembly.GetCallingAssembly instead. The Assembly property sets it, and so do the Show
    /// overloads given a non-null calling assembly.
    /// </summary>
    internal  static Assembly        resourceAssembly = null
;                                       
    /// <summary>
    /// Icon loaded by ImageFileIcon, ImageResxIcon and the Load methods, each of which disposes the
    /// previous image first.
    /// </summary>
    internal  static PngImage        iconImage 
;
    /// <summary>
    /// The AutoSize property only records this flag. The Show overloads that have no anAutoSize
    /// argument copy it into the panel at show time.
    /// </summary>
    private static bool s_bAutoSize = true;
    /// <summary>
    /// The clone most recently made by the Font setter. That setter disposes a panel font only when
    /// it is this object, so fonts handed directly to Show are left to their owner.
    /// </summary>
    private static Font s_OwnedFont = null;
    							
    private bool isDisposing = false;

    /// <summary>
    /// Gate for the Closing handler: false cancels any close and true lets it through. ShowDialog
    /// resets it and the dismissed handler sets it.
    /// </summary>
    private bool mAllowClosing = false ;
    /// <summary>
    /// Written only by the Closing handler, from the panel's confirmed index, when a close is
    /// allowed.
    /// </summary>
    private  int mClickedButtonIndex ;		
    private Size mLastSize ;
    
    /// <summary>
    /// An explicit static constructor removes beforefieldinit, so the static fields, the shared
    /// form included, are initialised exactly when the type is first used.
    /// </summary>
    static MessageBoxModal()
    {
    }

  	protected MessageBoxModal()
  	{
  			InitializeComponent();
  			isDisposing = false;
  	}
  	
  	/// <summary>
  	/// Form's own disposal also disposes the child controls, the panel included. After that
  	/// s_Current.IsDisposed is true, and RecreateIfDisposed builds a fresh form.
  	/// </summary>
  	protected override void Dispose( bool disposing )
    {
    	isDisposing = true;
	    if( disposing )
	    {
	      if (components != null) 
	      {
	        components.Dispose();
	      }
	    }
    
	    base.Dispose( disposing );
	  }
	      
	  #region Windows Form Designer generated code
    				
    /// <summary>
    /// Starts the panel with one "Button" label and Tahoma 8 regular and 10 bold fonts, then makes
    /// the form borderless and maximised with no control box. The panel's dismissed event sets
    /// mAllowClosing and closes the form. The Closing handler cancels every close that arrives
    /// while mAllowClosing is false, such as one started by the system, and on an allowed close it
    /// copies the panel's confirmed index into mClickedButtonIndex.
    /// </summary>
    private void InitializeComponent()
    {
    this.panel = new MessageBoxPanel();
    this.SuspendLayout()
;            				
            	// 
      	// panel
      	// 
      	this.panel.SetButtons(new string[] {
               "Button"
    	}
);                 		
    	this.panel.SetTextFont(new Font("Tahoma", 8F, FontStyle.Regular));
     	this.panel.ForeColor = Color.White;
    	this.panel.Location = new Point(41, 74);                 		
    	this.panel.Name = "mboxCtrl";
     	this.panel.Size = new Size(161, 150);
     	this.panel.TabIndex = 0;
  			this.panel.Text = "messageBoxControl1";
  			this.panel.SetTitle("Message");
      this.panel.SetTitleFont(new Font("Tahoma", 10F, FontStyle.Bold));
  			this.panel.AddDismissed(new System.EventHandler((object sender, EventArgs e) => 
			   { 
				     this.mAllowClosing = true ;
						 this.Close();
						 return ;
				} ));					
				// 
				// MessageBoxModal
				//   
				this.AutoScaleDimensions = new System.Drawing.SizeF( 96F, 96F );
				this.AutoScaleMode = AutoScaleMode.Dpi ;
  			this.AutoScroll = false ;
  			this.BackColor = Color.White;
  			this.ClientSize = new Size(240, 320);
   			this.ControlBox = false ;
   			this.Controls.Add(this.panel);
  			this.FormBorderStyle = FormBorderStyle.None ;
  			this.Location = new Point(0, 0) ;
  			this.MinimizeBox = true ;
  			this.Name = "MessageBoxModal";
  			this.Text = "MessageBoxModal";
   			this.WindowState = FormWindowState.Maximized;
  			this.Closing += new System.ComponentModel.CancelEventHandler((object sender, System.ComponentModel.CancelEventArgs e) => 
			   { 
				     if(!this.mAllowClosing)
				     {
					  		 e.Cancel=true;
							   return ;
							 }
							 this.mClickedButtonIndex = this.panel.GetConfirmedIndex();
						  return ;
						} );
  			this.ResumeLayout( false );
    }
    /// <summary>
    /// These accessor pairs act on the shared panel and skip the write when nothing changes. Size,
    /// bool and Color are compared by value, while the sound stream and byte array are compared by
    /// reference, so a different array with the same bytes is still written.
    /// </summary>
    internal static Size GetPanelSize()
		{			
					return s_Current.panel.Size;
		}
		internal static void SetPanelSize(Size aSize)
		{
		  if ( ( s_Current.panel.Size.Equals(aSize) ) == false ) 
		  { 
      s_Current.panel.Size = aSize;
		  }
		}
		internal static bool GetPanelAutoSize()
		{
			return s_Current.panel.GetAutoSize(); 
		}
		internal static void SetPanelAutoSize(bool aValue)
		{
      if(  s_Current.panel.GetAutoSize().Equals(aValue) == false )
      {
				s_Current.panel.SetAutoSize(aValue); 
			}
		}
		internal static Stream GetPanelSoundStream()
		{
			return s_Current.panel.GetResourceStream(); 
		}
		internal static void SetPanelSoundStream(Stream aValue)
		{
			if( object.ReferenceEquals(s_Current.panel.resourceStream,aValue) == false )
			{  
			  s_Current.panel.SetResourceStream(aValue);   
			}  
		}
		internal static byte[] GetPanelSoundData()
		{
			return s_Current.panel.resourceBytes; 
		}
		internal static void SetPanelSoundData(byte[] aValue)
		{
		  if( object.ReferenceEquals(s_Current.panel.resourceBytes,aValue) == false )
		  {
				s_Current.panel.SetResourceBytes(aValue); 
		  }
		}
		internal static Color GetPanelBackColor()
		{
			return s_Current.panel.BackColor;
		}
		internal static void SetPanelBackColor(Color aValue)
		{
		  if(s_Current.panel.BackColor != aValue )
		  {
		  	s_Current.panel.BackColor = aValue; 
		  }
		}                                   
		#endregion
		
				
/* ********************************************************
 * MessageBoxModal : Properties
 * ********************************************************
 */
 
		public static Size Size 
    {
      // Size here is static and reads and writes the panel, not the form, which stays maximised.
      // The form's own size is reached only through base.Size, as OnResize does.
      set 
      {
        if ( ( s_Current.panel.Size.Equals(value) ) == false ) 
        { 
					s_Current.panel.Size = value;
				}
      }
 	   get 
 	   {						
					return s_Current.panel.Size;
      }
    }
               
 	/// <summary>
 	/// The setter disposes any current icon and loads a new one only for a non-empty path. The
 	/// getter returns the path of the loaded image, or an empty string when there is no icon.
 	/// </summary>
 	public static string ImageFileIcon
	{
		set 
		{
			if(iconImage != null)
			{
				iconImage.Dispose();
			}
	    if(string.IsNullOrEmpty(value)==false)
	    {
				iconImage = new PngImage();
				iconImage.ImageFromFile = value;
			}
		}
		get 
		{
      if(iconImage != null)
			{	
		     return iconImage.ImageFromFile;
		  }
		  return string.Empty;			
		}
	}
	
	/// <summary>
	/// The setter loads the value as a resource of the static Assembly, or else of the assembly
	/// that calls the setter, as SoundResx does. The getter returns an empty string when no icon
	/// has been set.
	/// </summary>
	public static string ImageResxIcon
	{
		set 
		{
      if(iconImage != null)
			{	
      	iconImage.Dispose();
      }
      if(string.IsNullOrEmpty(value)==false)
			{
				iconImage = new PngImage();
 		    iconImage.SetImageFromResx(resourceAssembly != null ? resourceAssembly : Assembly.GetCallingAssembly(), value);
			}
		}
		get 
		{
      if(iconImage != null)
      {
        return iconImage.ImageFromResx;
      }
      return string.Empty;
		}
	}
	
    /// <summary>
    /// Index passed to the panel's SetSelectedIndex, the same value SetDefaultButton writes
    /// (Button2 gives 1). Every Show overload that takes a MessageBoxDefaultButton overwrites it.
    /// </summary>
    public static int DefaultButton
    {	
    	set
    	{
			  if( s_Current.panel.GetSelectedIndex() != value )
			  {
			    s_Current.panel.SetSelectedIndex(value);
			  }
			}
			get
			{
				return s_Current.panel.GetSelectedIndex(); 
			}	
    }				
	  public static float Radius
	  {
	    set 
	    {
		     if( s_Current.panel.GetRoundness() != value )
		     {
		     	s_Current.panel.SetRoundness(value);
		     }
		  }
		  get 
		  {	
	      return s_Current.panel.GetRoundness(); 
		  }
	  }
    public static byte Opacity
    {
 			set
 			{
 			  if( s_Current.panel.GetOpacityPercentValue() != value)
 			  {
 			    s_Current.panel.SetOpacityPercentValue(value);
 			  }
 			}
 			get
 			{
 				return s_Current.panel.GetOpacityPercentValue();
 			}
    } 			
	  public static string Title
    {
 			set
 			{
 			  if(s_Current.panel.GetTitle() != value)
 			  {
 					s_Current.panel.SetTitle(value); 
 			  }
 			}
 			get 
 			{
				return s_Current.panel.GetTitle(); 			
		  }
    }    		
	  /// <summary>
	  /// The setter reads value.Name, so value must not be null. When name, size or style differ,
	  /// it disposes the panel's current title font and installs a clone, so the caller keeps its
	  /// own font object. A font equal in all three, such as Tahoma 10 bold against the designer
	  /// default, changes nothing.
	  /// </summary>
	  public static Font TitleFont
    {
			set
			{
				if(s_Current.panel.GetTitleFont().Name != value.Name 
				   || s_Current.panel.GetTitleFont().Size != value.Size 
				   || s_Current.panel.GetTitleFont().Style != value.Style )
				{
					if(s_Current.panel.GetTitleFont()!=null)
					{	
				     s_Current.panel.GetTitleFont().Dispose();
						 s_Current.panel.SetTitleFont(null);
  		    }
				  s_Current.panel.SetTitleFont(value.Clone() as Font); 
 				}
 			}
 			get
 			{
 				return s_Current.panel.GetTitleFont(); 
		  }
    }
    
    /// <summary>
    /// Same rule as TitleFont, applied to the panel's text font, which starts as Tahoma 8 regular.
    /// </summary>
    public static Font FontButtons
    {
			set
			{
				if(s_Current.panel.GetTextFont().Name != value.Name 
				   || s_Current.panel.GetTextFont().Size != value.Size 
				   || s_Current.panel.GetTextFont().Style != value.Style )
				{
					if(s_Current.panel.GetTextFont()!=null)
					{	
				     s_Current.panel.GetTextFont().Dispose();
						 s_Current.panel.SetTextFont(null);
  		    }
					s_Current.panel.SetTextFont(value.Clone() as Font); 
  			}
			}
      get
      {
      	return s_Current.panel.GetTextFont();
      }
    }
    /// <summary>
    /// Only the stored flag changes here. The panel sees it at the next Show that copies AutoSize;
    /// ShowWithButtonLabels does not copy it, and the long overloads use their anAutoSize argument
    /// instead.
    /// </summary>
    public static bool AutoSize
    {
      set 
      {
        if( s_bAutoSize != value )
        {
 				   s_bAutoSize = value ;
				}
      }
      get 
      {
        return s_bAutoSize; 				
      }
    }
    /// <summary>
    /// Compares name, size and style like TitleFont, but the cloned font is recorded in s_OwnedFont
    /// so that a later change can tell whether the panel's font is its own.
    /// </summary>
    public static Font Font
    {
		set 
    {
 			 if(s_Current.panel.Font.Name != value.Name 
			    || s_Current.panel.Font.Size != value.Size 
			    || s_Current.panel.Font.Style != value.Style )
			 {
				 // Disposes only a font this setter cloned earlier. A font that a Show overload
				 // assigned belongs to the caller and is replaced without being disposed.
				 if(s_Current.panel.Font!=null && object.ReferenceEquals(s_Current.panel.Font, s_OwnedFont))
				 {	
			      s_Current.panel.Font.Dispose();
		 	      s_Current.panel.Font=null;
		 	   }				
				 s_OwnedFont = value.Clone() as Font;
				 s_Current.panel.Font= s_OwnedFont;
			 }
		}
      get 
      {
        return s_Current.panel.Font; 				
      }
    }
    /// <summary>
    /// The setter acts only when the name changes. Off Windows CE it records the name and loads
    /// nothing. On Windows CE it disposes the old stream and stops for an empty name. Otherwise it
    /// opens the manifest resource that MessageBoxPanel.FindResourceName picks for the name, in
    /// resourceAssembly or, when that is null, in the calling assembly. The stream reaches the
    /// panel only at the next Show.
    /// </summary>
    public static string SoundResx 
    {
			set
			{
				if(value!=soundResxName)
				{
					soundResxName = value;
					if(System.Environment.OSVersion.Platform==PlatformID.WinCE)
					{
						if(soundStream != null)
						{
							soundStream.Dispose();
							soundStream = null;
						}
						if(String.Empty.Equals(soundResxName))
						{
							return ;
						}				
						if(resourceAssembly!=null)
						{
				  		soundStream = resourceAssembly.GetManifestResourceStream(MessageBoxPanel.FindResourceName(resourceAssembly, soundResxName));
						}
						else
						{
						  soundStream = Assembly.GetCallingAssembly().GetManifestResourceStream(MessageBoxPanel.FindResourceName(Assembly.GetCallingAssembly(), soundResxName));
						}
					}
				}
			}
			get
			{
				return soundResxName;
			}
    }
    /// <summary>
    /// A new assembly affects only later lookups. Because SoundResx reloads only on a changed name,
    /// a sound already loaded under the same name is not looked up again.
    /// </summary>
    public static Assembly Assembly 
    {
    	set
    	{
    		if(resourceAssembly!=value)
    		{
    			resourceAssembly = value;
    		}
    	}
    	get
    	{
    		return resourceAssembly;
    	}
    }
    /// <summary>
    /// Passed to the panel's SetTimeout. The Show overloads that take anAutoCloseDelay overwrite
    /// it, and the value stays for later boxes.
    /// </summary>
    public static int  AutoCloseDelay
    {
      set
      {
        if(s_Current.panel.GetTimeout() != value)
        {
				  s_Current.panel.SetTimeout(value);
        }
      }
      get
      {
        return s_Current.panel.GetTimeout();
  		}
    }
    internal static PngImage GetPanelImage()
    {
    	return s_Current.panel.icon;
    }
    internal static void SetPanelImage(PngImage aValue )
    {
    	s_Current.panel.icon=aValue;
    }
    public static StringAlignment TextAlignment
    {
      set
      {
        if(s_Current.panel.GetTextAlignment() != value)
        {
          s_Current.panel.SetTextAlignment(value);
        }
      }
      get
      {
        return s_Current.panel.GetTextAlignment();
      }
    }
	public static Theme Theme 
	{
	
		set
		{
		   if(s_Current.panel.GetTheme() != value)
		   {
		   	s_Current.panel.SetTheme(value);
		   }
		}	
		get
		{
		   return s_Current.panel.GetTheme();
		}
	}
	
	/// <summary>
	/// Ignored unless the panel's theme is already _Custom, so set Theme first. Assigning the same
	/// object again is skipped.
	/// </summary>
	public static ThemeColors ThemeColors
	{
		set 
		{
    	if( 
    	  ( s_Current.panel.GetTheme() == Theme._Custom ) 
    	  && ( !object.ReferenceEquals(s_Current.panel.GetThemeColors(), value) )
    	  )
      {
        s_Current.panel.SetThemeColors(value);
      }
		} 	
		get 
		{
    		return s_Current.panel.GetThemeColors(); 			
		}
	}
/* ********************************************************
 * MessageBoxModal : Methodes
 * ********************************************************
 */	
	
    public static void LoadImageResxIconFromAssembly(Assembly anAssembly, string aResourceName)
    {
      if(iconImage != null)
      {	
      	iconImage.Dispose();
      }
      iconImage = new PngImage();
 		  // The assembly is given explicitly, so neither resourceAssembly nor the calling assembly
 		  // is consulted.
 		  iconImage.LoadImageFromAssembly(anAssembly, aResourceName);
    }
    
    private static void LoadImageIconFromStream(MemoryStream aData)
    {
      if(iconImage != null)
      {	
      	iconImage.Dispose();
      }
      iconImage = new PngImage();
 		  iconImage.LoadImageFromStream(aData);      
    }
    
    /// <summary>
    /// A null array returns before the current icon is touched, so the previous icon stays.
    /// </summary>
    public static void LoadImageIconFromArray(byte[] aData)
    {
      if(aData==null)
      {
      	return ;
      }
      if(iconImage != null)
      {	
      	iconImage.Dispose();
      }
      iconImage = new PngImage();
 		  iconImage.LoadImageFromArray(aData);    	
    }
    
    /// <summary>
    /// A non-null array clears SoundResx, which on Windows CE also disposes the resource stream. A
    /// null array clears soundData but keeps SoundResx.
    /// </summary>
    public static void LoadSoundFromByteArray(byte[] anArray)
    {
    	if(anArray!=null)
    	{
    		SoundResx = string.Empty;
    	}
      soundData=anArray;
    }

  public static void Init()
  {
	
  }
      
  /// <summary>
  /// Nulls the icon and stream after disposing them, so later Shows hand the panel no stream.
  /// soundResxName is kept, so assigning the same SoundResx name afterwards does not reload the
  /// stream.
  /// </summary>
  public static void DeInit()
  {
    if(iconImage != null)
    {
      iconImage.Dispose();
      iconImage = null;
    }
    if(soundStream != null)
    {
      soundStream.Dispose();
      soundStream = null;
    }    
  }
 
/* ********************************************************
 * MessageBoxModal : Call static
 * ********************************************************
 */

  	public static int Show(Control aParent, string aText, string aTitle, MessageBoxButtons aButtons)
  	{
  		  // MessageBoxButtons here binds to this namespace's enumeration, so the call reaches that
  		  // five-argument overload with Button1 as the default.
  		  return Show(aParent, aText, aTitle, aButtons, System.Windows.Forms.MessageBoxDefaultButton.Button1 );
  	}
  	public static int Show(Control aParent, string aText, string aTitle, System.Windows.Forms.MessageBoxButtons aButtons)
  	{
  		  // Reaches the overload that takes the Windows Forms enumeration.
  		  return Show(aParent, aText, aTitle, aButtons, System.Windows.Forms.MessageBoxDefaultButton.Button1 );
  	}
  	public static int Show(Control aParent, string aText, string aTitle)
  	{
  		  // Dismiss gives the single-button set that SetButtons defines.
  		  return Show(aParent, aText, aTitle, MessageBoxButtons.Dismiss);
  	}
  	public static int Show(Control aParent, string aText)
  	{
  		  return Show(aParent, aText, string.Empty);
  	}     

  /// <summary>
  /// Uses the caller's button labels. Sound and auto size come from the static fields, and radius,
  /// fonts, colours and theme keep whatever was last set.
  /// </summary>
  public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, System.Windows.Forms.MessageBoxDefaultButton aDefaultButton)
  {
	  s_Current.panel.Text = aText;
	  s_Current.panel.SetTitle(aTitle);
	  s_Current.panel.SetAutoSize(AutoSize);
	  s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;
	  s_Current.Tag = aParent;
	    				
	  s_Current.panel.SetButtons(aButtons);
	  SetDefaultButton(aDefaultButton);						
	  // Blocks until the form closes; the index is read only afterwards, from the value the
	  // Closing handler stored.
	  s_Current.ShowDialog();
	  
	  return s_Current.ClickedButtonIndex ;
  }
  
  /// <summary>
  /// Adds per-call styling. Each font is compared with Equals and cloned only when it differs, so
  /// the panel never holds the caller's title or button font. All these values persist into later
  /// calls that do not set them.
  /// </summary>
  public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											 System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                         Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize)
  {
	  s_Current.panel.Text = aText;
	  s_Current.panel.SetTitle(aTitle);
	  s_Current.Tag=aParent; 
	    				
	  s_Current.panel.SetButtons(aButtons);
	  SetDefaultButton(aDefaultButton);						
	  s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;

	  s_Current.panel.SetRoundness(aRadius);
	  s_Current.panel.SetOpacityPercentValue(anOpacity);
	  if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ) )
	  {
	      s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	  }
	  if(!s_Current.panel.GetTextFont().Equals( aFontButtons ) )
	  {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	  }
    s_Current.panel.BackColor = aBackColor ;
    s_Current.panel.SetAutoSize(anAutoSize);

    s_Current.ShowDialog();
    
    return s_Current.ClickedButtonIndex ;
  }
  

  /// <summary>
  /// As above, plus aFont, which is assigned without cloning, so the panel shares the caller's font
  /// object.
  /// </summary>
  public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											 System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                         Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont)
  {
	  s_Current.panel.Text = aText;
	  s_Current.panel.SetTitle(aTitle);
	  s_Current.Tag =aParent; 
	    				
	  s_Current.panel.SetButtons(aButtons);
	  SetDefaultButton(aDefaultButton);						
	  s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;

	  s_Current.panel.SetRoundness(aRadius);
	  s_Current.panel.SetOpacityPercentValue(anOpacity);
	  if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	  {
	      s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	  }
	  if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	  {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	  }
    s_Current.panel.BackColor = aBackColor; 
    s_Current.panel.Font=aFont;
    s_Current.panel.SetAutoSize(anAutoSize);

    s_Current.ShowDialog();
    
    return s_Current.ClickedButtonIndex ;
  }

  /// <summary>
  /// The calling assembly is given to the panel and, when not null, to the static resourceAssembly
  /// that SoundResx reads. A null aCallingAssembly keeps resourceAssembly, and SoundResx then falls
  /// back to the assembly that called the SoundResx setter.
  /// </summary>
  public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											 System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                         Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont,
                         string aSoundResx,Assembly aCallingAssembly)
  {
	  s_Current.panel.Text = aText;
	  s_Current.panel.SetTitle(aTitle);
	  s_Current.Tag=aParent; 
	    				
	  s_Current.panel.SetButtons(aButtons);
	  SetDefaultButton(aDefaultButton);						

	  s_Current.panel.SetRoundness(aRadius);
	  s_Current.panel.SetOpacityPercentValue(anOpacity);
	  if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	  {
	      s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	  }
	  if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	  {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	  }
    s_Current.panel.BackColor = aBackColor;
    s_Current.panel.Font=aFont;
    // Both assemblies are updated before SoundResx runs, so a Windows CE lookup searches the
    // assembly passed in here.
    s_Current.panel.resourceAssembly = aCallingAssembly ;
    if(aCallingAssembly != null)
    {
      resourceAssembly = aCallingAssembly ;
    }
    SoundResx = aSoundResx ;        
    // Copied after SoundResx because that setter may dispose and replace soundStream; copying
    // first would hand the panel the old stream.
    s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;
    s_Current.panel.SetAutoSize(anAutoSize);
        
    s_Current.ShowDialog();
    
    return s_Current.ClickedButtonIndex ;
  }
  
  	/// <summary>
  	/// Adds anAutoCloseDelay, passed to SetTimeout before the dialog opens.
  	/// </summary>
  	public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											   System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                           Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont,
                           string aSoundResx,Assembly aCallingAssembly,int anAutoCloseDelay)
	  {
	    s_Current.panel.Text = aText;
	    s_Current.panel.SetTitle(aTitle);
	    s_Current.Tag=aParent; 	      				
	    s_Current.panel.SetButtons(aButtons);
	    SetDefaultButton(aDefaultButton);						
	    s_Current.panel.SetRoundness(aRadius);  s_Current.panel.SetOpacityPercentValue(anOpacity);
	    if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	    {
	        s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	    }
	    if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	    {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	    }			    
	    s_Current.panel.BackColor = aBackColor;	s_Current.panel.Font=aFont;
	    s_Current.panel.resourceAssembly = aCallingAssembly ;
	    if(aCallingAssembly != null)
	    {
	      resourceAssembly = aCallingAssembly ;
	    }
	    SoundResx = aSoundResx ;  
	    s_Current.panel.resourceStream = soundStream;				
	  s_Current.panel.resourceBytes = soundData;      
	    s_Current.panel.SetTimeout(anAutoCloseDelay);
	    s_Current.panel.SetAutoSize(anAutoSize);
	    s_Current.ShowDialog();
	    return s_Current.ClickedButtonIndex ;
	  }
  
  	public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											   System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                           Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont,
                           string aSoundResx,Assembly aCallingAssembly,int anAutoCloseDelay,
                           Bitmap anImageDesignerIcon, string anImageFileIcon, string anImageResxIcon)
	  {
	    s_Current.panel.Text = aText;
	    s_Current.panel.SetTitle(aTitle);
	    s_Current.Tag=aParent;
	    				
	    s_Current.panel.SetButtons(aButtons);
	    SetDefaultButton(aDefaultButton);						
	    s_Current.panel.SetRoundness(aRadius);  s_Current.panel.SetOpacityPercentValue(anOpacity);
	    if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	    {
	        s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	    }
	    if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	    {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	    }			    
      s_Current.panel.BackColor = aBackColor;
      s_Current.panel.Font=aFont;
      s_Current.panel.resourceAssembly = aCallingAssembly ;
      if(aCallingAssembly != null)
      {
        resourceAssembly = aCallingAssembly ;
      }
      SoundResx = aSoundResx ;     
      s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;      
      s_Current.panel.SetTimeout(anAutoCloseDelay);
      // ImageFileIcon is always assigned, so an empty path disposes the current icon, and a
      // non-empty anImageResxIcon then replaces it. With "a.png" and "b" both given, the file icon
      // is loaded, then disposed, and the resx icon wins.
      ImageFileIcon = anImageFileIcon ;
      if(string.IsNullOrEmpty(anImageResxIcon)==false)
      {
        ImageResxIcon = anImageResxIcon ;
      }
      s_Current.panel.SetAutoSize(anAutoSize);
      s_Current.ShowDialog();
      return s_Current.ClickedButtonIndex ;
    }  
    
  	/// <summary>
  	/// Adds aTextAlignment, which persists into later calls like the other style arguments.
  	/// </summary>
  	public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											   System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                           Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont,
                           string aSoundResx,Assembly aCallingAssembly,int anAutoCloseDelay,
                           Bitmap anImageDesignerIcon, string anImageFileIcon, string anImageResxIcon,
                           StringAlignment aTextAlignment)
	  {
	    s_Current.panel.Text = aText;
	    s_Current.panel.SetTitle(aTitle);
	    s_Current.Tag=aParent;
	    				
	    s_Current.panel.SetButtons(aButtons);
	    SetDefaultButton(aDefaultButton);						
	    s_Current.panel.SetRoundness(aRadius);  s_Current.panel.SetOpacityPercentValue(anOpacity);
	    if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	    {
	        s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	    }
	    if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	    {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	    }			    
      s_Current.panel.BackColor = aBackColor;
      s_Current.panel.Font=aFont;
      s_Current.panel.resourceAssembly = aCallingAssembly ;
      if(aCallingAssembly != null)
      {
        resourceAssembly = aCallingAssembly ;
      }
      SoundResx = aSoundResx ;     
      s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;      
      s_Current.panel.SetTimeout(anAutoCloseDelay);
      ImageFileIcon = anImageFileIcon ;
      if(string.IsNullOrEmpty(anImageResxIcon)==false)
      {
        ImageResxIcon = anImageResxIcon ;
      }
      s_Current.panel.SetTextAlignment(aTextAlignment);
		  s_Current.panel.SetAutoSize(anAutoSize);      
      s_Current.ShowDialog();
      return s_Current.ClickedButtonIndex ;
    } 
     
    /// <summary>
    /// Adds aTheme, applied through SetTheme after aBackColor and the fonts are set.
    /// </summary>
    public static int Show(Control aParent, string aText, string aTitle, string[] aButtons, 
  											   System.Windows.Forms.MessageBoxDefaultButton aDefaultButton, float aRadius, byte anOpacity, 
                           Font aTitleFont, Color aBackColor, Font aFontButtons, bool anAutoSize, Font aFont,
                           string aSoundResx,Assembly aCallingAssembly,int anAutoCloseDelay,
                           Bitmap anImageDesignerIcon, string anImageFileIcon, string anImageResxIcon,
                           StringAlignment aTextAlignment, Theme aTheme)
	  {
	    s_Current.panel.Text = aText;
	    s_Current.panel.SetTitle(aTitle);
	    s_Current.Tag=aParent; 
	    				
	    s_Current.panel.SetButtons(aButtons);
	    SetDefaultButton(aDefaultButton);						
	    s_Current.panel.SetRoundness(aRadius);  s_Current.panel.SetOpacityPercentValue(anOpacity);
	    if(!s_Current.panel.GetTitleFont().Equals( aTitleFont ))
	    {
	        s_Current.panel.SetTitleFont(aTitleFont.Clone() as Font);
	    }
	    if(!s_Current.panel.GetTextFont().Equals( aFontButtons ))
	    {
	      s_Current.panel.SetTextFont(aFontButtons.Clone() as Font); 
	    }			    
      s_Current.panel.BackColor = aBackColor;
      s_Current.panel.Font=aFont;
      s_Current.panel.resourceAssembly = aCallingAssembly ;
      if(aCallingAssembly != null)
      {
        resourceAssembly = aCallingAssembly ;
      }
      SoundResx = aSoundResx ;
      s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;   
      s_Current.panel.SetTimeout(anAutoCloseDelay);
      ImageFileIcon = anImageFileIcon ;
      if(string.IsNullOrEmpty(anImageResxIcon)==false)
      {
        ImageResxIcon = anImageResxIcon ;
      }
      s_Current.panel.SetTextAlignment(aTextAlignment);
      s_Current.panel.SetTheme(aTheme);

      s_Current.panel.SetAutoSize(anAutoSize);
      s_Current.ShowDialog();
      return s_Current.ClickedButtonIndex ;
    } 
    
	  /// <summary>
	  /// Labels come from SetButtons, and the default button is set after them, so the selected
	  /// index applies to the new button set.
	  /// </summary>
	  public static int Show(Control aParent, String aText, String aTitle, System.Windows.Forms.MessageBoxButtons aButtons, 
	  						             System.Windows.Forms.MessageBoxDefaultButton aDefaultButton)
	  {
	      s_Current.panel.Text = aText;
	      s_Current.panel.SetTitle(aTitle);
	      s_Current.panel.SetAutoSize(AutoSize ); 	      			
	     	s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;

	      s_Current.Tag=aParent; 
	      SetButtons(aButtons);
	     
	      SetDefaultButton(aDefaultButton);
	      s_Current.ShowDialog();
	      return s_Current.ClickedButtonIndex ;
	  }
	  
	  /// <summary>
	  /// Same steps for this namespace's enumeration, the only one with a Dismiss member.
	  /// </summary>
	  public static int Show(Control aParent, String aText, String aTitle, MessageBoxButtons aButtons, 
	  						   System.Windows.Forms.MessageBoxDefaultButton aDefaultButton)
	  {
	      s_Current.panel.Text = aText;
	      s_Current.panel.SetTitle(aTitle);
	      s_Current.panel.SetAutoSize(AutoSize); 	
	     	s_Current.panel.resourceStream = soundStream;							
	  s_Current.panel.resourceBytes = soundData;

	      s_Current.Tag=aParent; 
	      SetButtons(aButtons);
	     
	      SetDefaultButton(aDefaultButton);
	      s_Current.ShowDialog();
	      return s_Current.ClickedButtonIndex ;
	  }
	  /// <summary>
	  /// Rebuilds the shared form if it was disposed. If only the panel was disposed, it is
	  /// replaced by a bare MessageBoxPanel that gets none of the other settings made in
	  /// InitializeComponent; it is added to Controls and wired to the dismissed event.
	  /// </summary>
	  internal static void RecreateIfDisposed()
	  {
	  	 if(s_Current.IsDisposed)
		   {
		   	s_Current = new MessageBoxModal() ;
		   }
		   else
		   {
		      if( s_Current.panel.IsDisposed )
		      {
		        s_Current.panel = new MessageBoxPanel() ;
		        // The local keeps the handler tied to this form even if s_Current is replaced
		        // later.
		        MessageBoxModal form = s_Current ;
		        s_Current.panel.AddDismissed(new System.EventHandler((object sender, EventArgs e) =>
		        {
		          form.mAllowClosing = true ;
		          form.Close();
		        } ));
		        s_Current.Controls.Add(s_Current.panel);
		      }
		   }
	  }
	  
    /// <summary>
    /// Sets only parent, text, title and labels. Default button, sound, auto size and styling stay
    /// as the previous call left them.
    /// </summary>
    internal static int ShowWithButtonLabels(Control aParent, string aText, string aTitle, string[] aButtons)
    {
	      s_Current.Tag=aParent;      
	      s_Current.panel.Text = aText;
	      s_Current.panel.SetTitle(aTitle);
	      s_Current.panel.SetButtons(aButtons);
	      s_Current.ShowDialog();
	      return s_Current.ClickedButtonIndex ;
    }    

	  /// <summary>
	  /// Maps Button1, Button2 and Button3 to indices 0, 1 and 2. Any other value leaves the
	  /// panel's selected index unchanged.
	  /// </summary>
	  private static void SetDefaultButton(System.Windows.Forms.MessageBoxDefaultButton aDefaultButton)
	  {
	      switch (aDefaultButton) 
	      {
	        case System.Windows.Forms.MessageBoxDefaultButton.Button1:
	          s_Current.panel.SetSelectedIndex(0);
	          break;
	        case System.Windows.Forms.MessageBoxDefaultButton.Button2:
	          s_Current.panel.SetSelectedIndex(1);
	          break;
	        case System.Windows.Forms.MessageBoxDefaultButton.Button3:
	          s_Current.panel.SetSelectedIndex(2);
	          break;
	      }
	  }
	  
  	/// <summary>
  	/// Dismiss shows one button labelled "Button", the same set the form starts with. A value with
  	/// no case keeps the previous buttons.
  	/// </summary>
  	private static void SetButtons(MessageBoxButtons aButtons)
	  {
  	  switch ( aButtons ) 
  	  {
        case MessageBoxButtons.Dismiss:
          s_Current.panel.SetButtons(new string[] { "Button" });
          break ;
        case MessageBoxButtons.AbortRetryIgnore:
          s_Current.panel.SetButtons(new string[] { "Abort", "Retry", "Ignore" });
          break ;
        case MessageBoxButtons.OK:
          s_Current.panel.SetButtons(new string[] { "OK" });
          break ;
        case MessageBoxButtons.OKCancel:
          s_Current.panel.SetButtons(new string[] { "OK", "Cancel" });
          break ;
        case MessageBoxButtons.RetryCancel:
          s_Current.panel.SetButtons(new string[] { "Retry", "Cancel" });
          break ;
        case MessageBoxButtons.YesNo:
          s_Current.panel.SetButtons(new string[] { "Yes", "No" });
          break ;
        case MessageBoxButtons.YesNoCancel:
          s_Current.panel.SetButtons(new string[] { "Yes", "No", "Cancel" });
          break ;
      }
	  }

  	/// <summary>
  	/// Has no Dismiss case. Values with no case leave the buttons from the previous box.
  	/// </summary>
  	private static void SetButtons(System.Windows.Forms.MessageBoxButtons aButtons)
	  {
  	  switch ( aButtons ) 
  	  {
        case System.Windows.Forms.MessageBoxButtons.AbortRetryIgnore:
          s_Current.panel.SetButtons(new string[] { "Abort", "Retry", "Ignore" });
          break ;
        case System.Windows.Forms.MessageBoxButtons.OK:
          s_Current.panel.SetButtons(new string[] { "OK" });
          break ;
        case System.Windows.Forms.MessageBoxButtons.OKCancel:
          s_Current.panel.SetButtons(new string[] { "OK", "Cancel" });
          break ;
        case System.Windows.Forms.MessageBoxButtons.RetryCancel:
          s_Current.panel.SetButtons(new string[] { "Retry", "Cancel" });
          break ;
        case System.Windows.Forms.MessageBoxButtons.YesNo:
          s_Current.panel.SetButtons(new string[] { "Yes", "No" });
          break ;
        case System.Windows.Forms.MessageBoxButtons.YesNoCancel:
          s_Current.panel.SetButtons(new string[] { "Yes", "No", "Cancel" });
          break ;
      }
	  }
	    	    	  						           	

	/// <summary>
	/// Left empty, so the form's own background painting with its white BackColor is skipped. The
	/// screen picture captured in ShowDialog goes to the panel.
	/// </summary>
	protected override void OnPaintBackground( PaintEventArgs e )
	{
	}
		
 /* ********************************************************
	*  OnResize Event
	* ********************************************************
	*/										        
  protected override void OnResize(EventArgs e)
  {
    base.OnResize(e);
    // base.Size is required here because Size in this class names the static property that reads
    // the panel.
    if( ( mLastSize.Equals(base.Size) ) == false )
    { 
      mLastSize = base.Size;
    }    
 	}

	/// <summary>
	/// Declared with new, so this runs only through a MessageBoxModal reference. A call through a
	/// Form reference reaches Form.ShowDialog and skips the capture, the TopMost copy and the reset
	/// of mAllowClosing.
	/// </summary>
	public virtual new void ShowDialog()
	{	
	    // Mono maximizes no window without a window manager: a maximized box is laid on the whole
	    // screen before its window is made, so that the capture and the panel's centring see all of it.
	    if (this.WindowState == FormWindowState.Maximized) { this.StartPosition = FormStartPosition.Manual; this.Bounds = Screen.PrimaryScreen.Bounds; }
	    Bitmap backGround;
	    // Reading Handle creates the window if it does not exist yet. The capture covers the
	    // client area, which after the bounds above is the whole primary screen.
	    using (Graphics screen = Graphics.FromHwnd(this.Handle)) backGround = ScreenCapture.CaptureScreenBitmap(screen, this.ClientRectangle);
		  panel.SetCachedBackground(backGround);						
		  // The test holds only when Tag is a Form, since the as cast yields null for any other
		  // object. A parent of another Control type leaves TopMost as it was.
		  if(s_Current.Tag != null && s_Current.Tag==s_Current.Tag as Form)
		  {												
		    Form parent = (Form)s_Current.Tag;
		    s_Current.TopMost = parent.TopMost;
		  }
      // A previous dismissal left this true, and resetting it here makes any close before the next
      // dismissed event be cancelled.
      mAllowClosing = false ; 
			panel.CenterInParent();
  	  base.ShowDialog();  	    
	}

	/// <summary>
	/// Holds the index stored by the last allowed close until the next one, and is 0 before any box
	/// has closed.
	/// </summary>
	public int ClickedButtonIndex 
	{
		get 
		{
			return mClickedButtonIndex ;             
		}
	}
  }
}
