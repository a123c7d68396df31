-- The users and their statistics; the build makes it into Stats.sdf with sqlite3. A user's empty
-- statistics are written by the program the first time the user meets a catalogue.
CREATE TABLE Users (ID INTEGER PRIMARY KEY AUTOINCREMENT, Username TEXT, UserClass TEXT, CurrentQuestionFile TEXT);
INSERT INTO Users (Username, UserClass, CurrentQuestionFile) VALUES ('Learner', 'B', 'Sample.sdf');

CREATE TABLE Stats (UserID INTEGER, QuestionID INTEGER, QuestionCat TEXT, QuestionFile TEXT, StatsRight INTEGER, StatsWrong INTEGER, StatsGesamt INTEGER, StatsRatio INTEGER, CurrentDate TEXT);
