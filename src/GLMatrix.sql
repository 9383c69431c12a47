CREATE TABLE [GLMatrixHeader] (
    [ID] INTEGER PRIMARY KEY,
    [GLMatrixCodeID] INTEGER,
    [GLMatrixTableTypeID_1] INTEGER,
    [GLMatrixTableTypeID_2] INTEGER,
    [GLMatrixTableTypeID_3] INTEGER,
    [GLMatrixTableTypeID_4] INTEGER,
    [GLMatrixTableTypeID_5] INTEGER,
    [GLMatrixTableID_1] INTEGER,
    [GLMatrixTableID_2] INTEGER,
    [GLMatrixTableID_3] INTEGER,
    [GLMatrixTableID_4] INTEGER,
    [GLMatrixTableID_5] INTEGER
);

CREATE TABLE [GLMatrixDetail] (
    [ID] INTEGER PRIMARY KEY,
    [GLMatrixHeaderID] INTEGER,
    [AccountID] INTEGER,
    [LocationID] INTEGER,
    [Active] INTEGER,
    [CostCentreID] INTEGER
);
