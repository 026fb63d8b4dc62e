-- The site's database (SQLite, through the OLE DB stand-in in stubs/). The start command creates
-- App_Data/examquestions.db from this file when it is missing.
CREATE TABLE examBoard (examBoardID INTEGER PRIMARY KEY AUTOINCREMENT, examBoardName TEXT);
CREATE TABLE examType (examTypeID INTEGER PRIMARY KEY AUTOINCREMENT, examTypeName TEXT);
CREATE TABLE subject (SubjectID INTEGER PRIMARY KEY AUTOINCREMENT, subjectName TEXT);
CREATE TABLE question (questionID INTEGER PRIMARY KEY AUTOINCREMENT, questionText TEXT, pointValue INTEGER,
  answer TEXT, attachment TEXT, examBoardID INTEGER, examTypeID INTEGER, SubjectID INTEGER, author TEXT);
CREATE TABLE comment (commentID INTEGER PRIMARY KEY AUTOINCREMENT, questionID INTEGER, author TEXT,
  commentBody TEXT, commentTitle TEXT);
CREATE TABLE questionsViewed (author TEXT, questionID INTEGER);
CREATE TABLE likes (questionID INTEGER, author TEXT);
CREATE TABLE ratings (questionID INTEGER, ratingValue INTEGER, author TEXT);
CREATE TABLE tag (tagID INTEGER PRIMARY KEY AUTOINCREMENT, tagBody TEXT);
CREATE TABLE questionTagJoin (questionID INTEGER, tagID INTEGER);
CREATE VIEW questionTagView AS SELECT question.*, tag.tagBody FROM question
  INNER JOIN questionTagJoin ON questionTagJoin.questionID = question.questionID
  INNER JOIN tag ON tag.tagID = questionTagJoin.tagID;
CREATE TABLE profile (author TEXT PRIMARY KEY, firstName TEXT, lastName TEXT, email TEXT, country TEXT,
  school TEXT, websiteURL TEXT, userPhoto TEXT);

INSERT INTO examBoard (examBoardName) VALUES ('AQA'), ('Edexcel'), ('OCR');
INSERT INTO examType (examTypeName) VALUES ('GCSE'), ('A-Level'), ('Mock');
INSERT INTO subject (subjectName) VALUES ('Mathematics'), ('Physics'), ('Chemistry'), ('Biology');
INSERT INTO profile (author, firstName, lastName) VALUES ('teacher', 'Tess', 'Teacher'),
  ('superuser', 'Sam', 'Superuser'), ('student', 'Stu', 'Student');
