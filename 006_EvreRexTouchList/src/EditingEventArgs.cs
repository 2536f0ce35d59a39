/*
 * Tells editing-finished handlers how editing ended, as an EditingFinishedType fixed at
 * construction.
 */
namespace EvreRex.TouchList
{
  public delegate void EditingEventHandler(object sender, EditingEventArgs e);

  public class EditingEventArgs
  {
    private EditingFinishedType m_eAfterEditingFinished;

    public EditingEventArgs(EditingFinishedType e)
    {
      m_eAfterEditingFinished = e;
    }

    public EditingFinishedType AfterEditingFinished
    {
      get
      {
        return m_eAfterEditingFinished;
      }
    }
  }
}
