-- Tables that the administration pages read.
CREATE TABLE IF NOT EXISTS [Users] (
	[UserID] INTEGER PRIMARY KEY,
	[UserName] TEXT NOT NULL UNIQUE,
	[Password] TEXT NOT NULL,
	[UserLevelID] INTEGER NOT NULL
);

-- Permission bits: 1 add, 2 delete, 4 edit, 8 list, 32 view
CREATE TABLE IF NOT EXISTS [UserLevelPermissions] (
	[UserLevelID] INTEGER NOT NULL,
	[TableName] TEXT NOT NULL,
	[Permission] INTEGER NOT NULL,
	PRIMARY KEY ([UserLevelID], [TableName])
);

CREATE TABLE IF NOT EXISTS [CompanySocialNetwork] (
	[SocialNetworkID] INTEGER PRIMARY KEY,
	[SocialURL] TEXT,
	[Show] INTEGER NOT NULL DEFAULT 1,
	[Sort] INTEGER,
	[UserID_Add] INTEGER,
	[Date_Add] DATETIME,
	[UserID_Edit] INTEGER,
	[Date_Edit] DATETIME
);
