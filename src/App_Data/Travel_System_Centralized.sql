CREATE TABLE [Users] (
	[UserID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[UserName] nvarchar(50) NOT NULL,
	[Password] nvarchar(50) NOT NULL,
	[UserLevel] int NOT NULL
);
CREATE TABLE [UserLevelPermissions] (
	[UserLevelID] int NOT NULL,
	[TableName] nvarchar(255) NOT NULL,
	[Permission] int NOT NULL,
	PRIMARY KEY ([UserLevelID], [TableName])
);
CREATE TABLE [Country] (
	[CountryID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Name] nvarchar(100) NULL
);
CREATE TABLE [City] (
	[CityID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CountryID] int NULL,
	[Name] nvarchar(100) NULL,
	[Photo] varbinary(max) NULL
);
CREATE TABLE [Language] (
	[LanguageID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Name] nvarchar(100) NULL
);
CREATE TABLE [Company] (
	[CompanyID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Name_Unused] nvarchar(200) NULL,
	[CompanyCode] nvarchar(50) NULL,
	[CountryID] int NULL,
	[CityID] int NULL,
	[HotLine] nvarchar(50) NULL,
	[Phone] nvarchar(50) NULL
);
CREATE TABLE [CompanyBranch] (
	[BranchID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyID] int NULL,
	[CountryID] int NULL,
	[CityID] int NULL,
	[Name_Unused] nvarchar(200) NULL,
	[Show] bit NULL,
	[Sort] int NULL
);
CREATE TABLE [CompanyDictionary] (
	[DictionaryID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyID] int NULL,
	[LanguageID] int NULL,
	[Name] nvarchar(200) NULL
);
CREATE TABLE [CompanyTerms] (
	[CompanyTermsID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyID] int NULL,
	[Title] nvarchar(200) NULL
);
CREATE TABLE [CompanyTermsDictionary] (
	[DictionaryID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyTermsID] int NULL,
	[LanguageID] int NULL,
	[Terms] nvarchar(max) NULL
);
CREATE TABLE [CompanyFAQ] (
	[CompanyFAQID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyID] int NULL,
	[Sort] int NULL,
	[Show] bit NULL
);
CREATE TABLE [Application] (
	[ApplicationID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ApplicationName] nvarchar(200) NULL,
	[ApplicationName_EN] nvarchar(200) NULL,
	[Show_About] bit NULL,
	[Show_Terms] bit NULL,
	[Show_FAQ] bit NULL,
	[Show_The_Travel_System_Website] bit NULL,
	[ViewsAR] int NULL,
	[ViewsEN] int NULL
);
CREATE TABLE [ApplicationPhoto] (
	[PhotoID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ApplicationID] int NULL,
	[Name_AR] nvarchar(200) NULL,
	[Name_EN] nvarchar(200) NULL,
	[Sort] int NULL,
	[Show] bit NULL
);
CREATE TABLE [ApplicationDetails] (
	[DetailsID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[ApplicationID] int NULL,
	[Name_AR] nvarchar(200) NULL,
	[Name_EN] nvarchar(200) NULL,
	[Photo] varbinary(max) NULL,
	[Sort] int NULL,
	[Show] bit NULL
);
CREATE TABLE [ApplicationService] (
	[ApplicationServiceID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Name] nvarchar(200) NULL
);
CREATE TABLE [CompanyApplicationServices] (
	[CompanyApplicationServicesID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyID] int NULL,
	[ApplicationID] int NULL,
	[ApplicationServiceID] int NULL,
	[FromDate] datetime NULL,
	[ToDate] datetime NULL,
	[IsActive] bit NULL,
	[IsPaid] bit NULL,
	[Email] nvarchar(100) NULL
);
CREATE TABLE [CompanyApplicationServices_Archive] (
	[ArchiveID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[CompanyApplicationServicesID] int NULL,
	[CompanyID] int NULL,
	[ApplicationID] int NULL,
	[ApplicationServiceID] int NULL,
	[FromDate] datetime NULL,
	[ToDate] datetime NULL,
	[IsActive] bit NULL,
	[IsPaid] bit NULL,
	[Email] nvarchar(100) NULL
);
CREATE TABLE [SocialNetwork] (
	[SocialNetworkID] int IDENTITY(1,1) NOT NULL PRIMARY KEY,
	[Name] nvarchar(100) NULL,
	[SocialNetworkIcon] varbinary(max) NULL
);
