namespace _3DExperience
{
  /// <summary>
  /// Adds session details from a login to the LoginResponseInfo contract. All members are plain
  /// storage with no checks, so any of them may be null.
  /// </summary>
  public class LoginResponse : LoginResponseInfo
  {
    private string m_SelectedCollabSpace;
    private string m_SpaceURL;
    private string m_URLWithTransientTicket;
    private string m_UserName;
    private string m_Tenant;
    private string m_DashboardURL;
    private string m_DashboardURL3D;

    /// <summary>
    /// Gets or sets the SpaceURL.
    /// </summary>
    public string SpaceURL
    {
      get
      {
        return this.m_SpaceURL;
      }
      set
      {
        this.m_SpaceURL = value;
      }
    }

    /// <summary>
    /// Gets or sets URL with Transient Ticket
    /// </summary>
    public string URLWithTransientTicket
    {
      get => this.m_URLWithTransientTicket;
      set => this.m_URLWithTransientTicket = value;
    }

    /// <summary>
    /// Gets or sets the SelectedCollabSpace.
    /// </summary>
    public string SelectedCollabSpace
    {
      get
      {
        return this.m_SelectedCollabSpace;
      }
      set
      {
        this.m_SelectedCollabSpace = value;
      }
    }

    /// <summary>
    /// Gets or sets the User Name.
    /// </summary>
    public string UserName
    {
      get
      {
        return this.m_UserName;
      }
      set
      {
        this.m_UserName = value;
      }
    }
    /// <summary>
    /// Gets or sets the Tenant.
    /// </summary>
    public string Tenant
    {
      get
      {
        return this.m_Tenant;
      }
      set
      {
        this.m_Tenant = value;
      }
    }

    /// <summary>
    /// DashboardURL and DashboardURL3D are stored separately, and setting one does not update the
    /// other.
    /// </summary>
    public string DashboardURL
    {
      get => this.m_DashboardURL;
      set => this.m_DashboardURL = value;
    }

    public string DashboardURL3D
    {
      get
      {
        return this.m_DashboardURL3D;
      }
      set
      {
        this.m_DashboardURL3D = value;
      }
    }
  }
}
